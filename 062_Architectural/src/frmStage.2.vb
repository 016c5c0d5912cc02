Imports System.Windows.Forms
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors

Partial Public Class frmStage
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStage))
        Me.txtName = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCode = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboStageTypes = New ControlsLib.BMComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.udDuration = New ControlsLib.DJNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboExpiryActions = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkSendExpiryWarnings = New ControlsLib.TGCheckBox()
        Me.chkVoteBoard = New ControlsLib.TGCheckBox()
        Me.chkVoteARC = New ControlsLib.TGCheckBox()
        Me.cboResponsibleParties = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkAllowHold = New ControlsLib.TGCheckBox()
        Me.txtNotes = New ControlsLib.BMMultiLineTextBox()
        Me.chkBoardOKForNotes = New ControlsLib.TGCheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtInstructions = New ControlsLib.BMMultiLineTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkCriticalPath = New ControlsLib.TGCheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkApproveARC = New ControlsLib.TGCheckBox()
        Me.chkApproveBoard = New ControlsLib.TGCheckBox()
        Me.chkApproveManager = New ControlsLib.TGCheckBox()
        Me.tvNotificationDeparture = New ControlsLib.DJTreeView()
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.components = New System.ComponentModel.Container()
        Me.cmNotifications = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmNotificationsAddTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmNotificationsRemoveTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmNotificationsAddDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmNotificationsRemoveDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmNotificationsAssignAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmNotificationsViewDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.tvNotificationArrival = New ControlsLib.DJTreeView()
        Me.TreeListColumn3 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.chkLetterOnDeparture = New ControlsLib.TGCheckBox()
        Me.chkLetterOnArrival = New ControlsLib.TGCheckBox()
        Me.chkSendLetter = New ControlsLib.TGCheckBox()
        Me.chkNoticeOnDeparture = New ControlsLib.TGCheckBox()
        Me.chkNoticeOnArrival = New ControlsLib.TGCheckBox()
        Me.chkSendNotifications = New ControlsLib.TGCheckBox()
        Me.tvOtherStages = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboRejectStages = New ControlsLib.BMComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboApprovalStages = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlThirdWarning = New System.Windows.Forms.Panel()
        Me.udThirdWarning = New ControlsLib.DJNumericUpDown()
        Me.chkThirdWarning = New ControlsLib.TGCheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlSecondWarning = New System.Windows.Forms.Panel()
        Me.udSecondWarning = New ControlsLib.DJNumericUpDown()
        Me.chkSecondWarning = New ControlsLib.TGCheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlFirstWarning = New System.Windows.Forms.Panel()
        Me.udFirstWarning = New ControlsLib.DJNumericUpDown()
        Me.chkFirstWarning = New ControlsLib.TGCheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tvChecklistItems = New ControlsLib.DJTreeView()
        Me.TreeListColumn4 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cmChecklist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmChecklistAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmChecklistEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmChecklistDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmChecklistAssignAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtStatus = New ControlsLib.DJTextBox()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl()
        Me.pnlTop = New DevExpress.XtraEditors.PanelControl()
        Me.pnlBody = New DevExpress.XtraEditors.PanelControl()
        Me.tabMainDX = New DevExpress.XtraTab.XtraTabControl()
        Me.tpGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.tpApprovals = New DevExpress.XtraTab.XtraTabPage()
        Me.tpNotifications = New DevExpress.XtraTab.XtraTabPage()
        Me.tpExpirations = New DevExpress.XtraTab.XtraTabPage()
        Me.tpFees = New DevExpress.XtraTab.XtraTabPage()
        Me.dgFeesDX = New ControlsLib.DJDataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsFeesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tpChecklistItems = New DevExpress.XtraTab.XtraTabPage()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsFees = New DevExpress.XtraBars.Bar()
        Me.tsFeesAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFeesEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFeesDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStageTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStageTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExpiryActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExpiryActions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendExpiryWarnings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendExpiryWarnings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVoteBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVoteBoard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVoteARC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVoteARC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResponsibleParties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResponsibleParties.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardOKForNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardOKForNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInstructions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCriticalPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCriticalPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproveARC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproveARC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproveBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproveBoard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproveManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproveManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvNotificationDeparture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmNotifications.SuspendLayout()
        CType(Me.tvNotificationArrival, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLetterOnDeparture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLetterOnDeparture.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLetterOnArrival, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLetterOnArrival.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoticeOnDeparture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoticeOnDeparture.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoticeOnArrival, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoticeOnArrival.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendNotifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendNotifications.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvOtherStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRejectStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRejectStages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboApprovalStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboApprovalStages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThirdWarning.SuspendLayout()
        CType(Me.udThirdWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udThirdWarning.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThirdWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThirdWarning.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSecondWarning.SuspendLayout()
        CType(Me.udSecondWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSecondWarning.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecondWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecondWarning.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFirstWarning.SuspendLayout()
        CType(Me.udFirstWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udFirstWarning.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFirstWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFirstWarning.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvChecklistItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmChecklist.SuspendLayout()
        CType(Me.txtStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        CType(Me.pnlBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBody.SuspendLayout()
        CType(Me.tabMainDX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMainDX.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.tpApprovals.SuspendLayout()
        Me.tpNotifications.SuspendLayout()
        Me.tpExpirations.SuspendLayout()
        Me.tpFees.SuspendLayout()
        CType(Me.dgFeesDX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpChecklistItems.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(15, 26)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(536, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Stage Name:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(568, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Code:"
        '
        'txtCode
        '
        Me.txtCode.AcceptsReturn = False
        Me.txtCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCode.AutoCompleteCustomSource = Nothing
        Me.txtCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCode.Location = New System.Drawing.Point(571, 26)
        Me.txtCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCode.Name = "txtCode"
        Me.txtCode.PasswordChar = ""
        Me.txtCode.ShortCutsEnabled = False
        Me.txtCode.Size = New System.Drawing.Size(82, 20)
        Me.txtCode.TabIndex = 2
        Me.txtCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Stage Type:"
        '
        'cboStageTypes
        '
        Me.cboStageTypes.AutoCompleteCustomSource = resources.GetObject("cboStageTypes.AutoCompleteCustomSource")
        Me.cboStageTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStageTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStageTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStageTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStageTypes.DropDownWidth = 0
        Me.cboStageTypes.DroppedDown = False
        Me.cboStageTypes.FormattingEnabled = False
        Me.cboStageTypes.Items.Add("Root Stage")
        Me.cboStageTypes.Items.Add("In Process")
        Me.cboStageTypes.Items.Add("Acceptance")
        Me.cboStageTypes.Items.Add("Rejection")
        Me.cboStageTypes.Items.Add("Follow Up")
        Me.cboStageTypes.Location = New System.Drawing.Point(17, 27)
        Me.cboStageTypes.MaxDropDownItems = 7
        Me.cboStageTypes.Name = "cboStageTypes"
        Me.cboStageTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStageTypes.Properties.Items.AddRange(New Object() {"Root Stage", "In Process", "Acceptance", "Rejection", "Follow Up"})
        Me.cboStageTypes.Size = New System.Drawing.Size(202, 20)
        Me.cboStageTypes.Sorted = False
        Me.cboStageTypes.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Duration:"
        '
        'udDuration
        '
        Me.udDuration.DecimalPlaces = 0
        Me.udDuration.EditValue = New Decimal(New Integer() {7, 0, 0, 0})
        Me.udDuration.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDuration.Location = New System.Drawing.Point(71, 14)
        Me.udDuration.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udDuration.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udDuration.Name = "udDuration"
        Me.udDuration.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.udDuration.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udDuration.Size = New System.Drawing.Size(51, 20)
        Me.udDuration.TabIndex = 7
        Me.udDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.udDuration.ThousandsSeparator = ","
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(128, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "days"
        '
        'cboExpiryActions
        '
        Me.cboExpiryActions.AutoCompleteCustomSource = resources.GetObject("cboExpiryActions.AutoCompleteCustomSource")
        Me.cboExpiryActions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboExpiryActions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboExpiryActions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboExpiryActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExpiryActions.DropDownWidth = 0
        Me.cboExpiryActions.DroppedDown = False
        Me.cboExpiryActions.FormattingEnabled = False
        Me.cboExpiryActions.Items.Add("None")
        Me.cboExpiryActions.Items.Add("APPROVE this Stage")
        Me.cboExpiryActions.Items.Add("REJECT this Stage")
        Me.cboExpiryActions.Items.Add("HOLD at this Stage")
        Me.cboExpiryActions.Location = New System.Drawing.Point(13, 62)
        Me.cboExpiryActions.MaxDropDownItems = 7
        Me.cboExpiryActions.Name = "cboExpiryActions"
        Me.cboExpiryActions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboExpiryActions.Properties.Items.AddRange(New Object() {"None", "APPROVE this Stage", "REJECT this Stage", "HOLD at this Stage"})
        Me.cboExpiryActions.Size = New System.Drawing.Size(208, 20)
        Me.cboExpiryActions.Sorted = False
        Me.cboExpiryActions.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Expiry Action:"
        '
        'chkSendExpiryWarnings
        '
        Me.chkSendExpiryWarnings.AutoCheck = False
        Me.chkSendExpiryWarnings.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendExpiryWarnings.Location = New System.Drawing.Point(12, 97)
        Me.chkSendExpiryWarnings.Name = "chkSendExpiryWarnings"
        Me.chkSendExpiryWarnings.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendExpiryWarnings.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSendExpiryWarnings.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendExpiryWarnings.Properties.AutoHeight = False
        Me.chkSendExpiryWarnings.Properties.Caption = "Send expiry warnings (emails/alerts)"
        Me.chkSendExpiryWarnings.Size = New System.Drawing.Size(209, 19)
        Me.chkSendExpiryWarnings.TabIndex = 14
        Me.chkSendExpiryWarnings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendExpiryWarnings.UseVisualStyleBackColor = False
        '
        'chkVoteBoard
        '
        Me.chkVoteBoard.AutoCheck = False
        Me.chkVoteBoard.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVoteBoard.Enabled = False
        Me.chkVoteBoard.Location = New System.Drawing.Point(49, 126)
        Me.chkVoteBoard.Name = "chkVoteBoard"
        Me.chkVoteBoard.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVoteBoard.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkVoteBoard.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkVoteBoard.Properties.AutoHeight = False
        Me.chkVoteBoard.Properties.Caption = "Board voting enabled"
        Me.chkVoteBoard.Size = New System.Drawing.Size(138, 19)
        Me.chkVoteBoard.TabIndex = 15
        Me.chkVoteBoard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVoteBoard.UseVisualStyleBackColor = False
        '
        'chkVoteARC
        '
        Me.chkVoteARC.AutoCheck = False
        Me.chkVoteARC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVoteARC.Enabled = False
        Me.chkVoteARC.Location = New System.Drawing.Point(49, 80)
        Me.chkVoteARC.Name = "chkVoteARC"
        Me.chkVoteARC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVoteARC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkVoteARC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkVoteARC.Properties.AutoHeight = False
        Me.chkVoteARC.Properties.Caption = "ARC Committee voting enabled"
        Me.chkVoteARC.Size = New System.Drawing.Size(186, 19)
        Me.chkVoteARC.TabIndex = 16
        Me.chkVoteARC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVoteARC.UseVisualStyleBackColor = False
        '
        'cboResponsibleParties
        '
        Me.cboResponsibleParties.AutoCompleteCustomSource = resources.GetObject("cboResponsibleParties.AutoCompleteCustomSource")
        Me.cboResponsibleParties.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboResponsibleParties.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboResponsibleParties.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboResponsibleParties.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResponsibleParties.DropDownWidth = 0
        Me.cboResponsibleParties.DroppedDown = False
        Me.cboResponsibleParties.FormattingEnabled = False
        Me.cboResponsibleParties.Items.Add("Owner")
        Me.cboResponsibleParties.Items.Add("Mgmt Co / Manager")
        Me.cboResponsibleParties.Items.Add("Board")
        Me.cboResponsibleParties.Items.Add("ARC Committee")
        Me.cboResponsibleParties.Items.Add("Legal")
        Me.cboResponsibleParties.Items.Add("Local Government")
        Me.cboResponsibleParties.Items.Add("Vendor")
        Me.cboResponsibleParties.Items.Add("Other")
        Me.cboResponsibleParties.Location = New System.Drawing.Point(17, 82)
        Me.cboResponsibleParties.MaxDropDownItems = 7
        Me.cboResponsibleParties.Name = "cboResponsibleParties"
        Me.cboResponsibleParties.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboResponsibleParties.Properties.Items.AddRange(New Object() {"Owner", "Mgmt Co / Manager", "Board", "ARC Committee", "Legal", "Local Government", "Vendor", "Other"})
        Me.cboResponsibleParties.Size = New System.Drawing.Size(202, 20)
        Me.cboResponsibleParties.Sorted = False
        Me.cboResponsibleParties.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Primary Responsible Party:"
        '
        'chkAllowHold
        '
        Me.chkAllowHold.AutoCheck = False
        Me.chkAllowHold.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowHold.Location = New System.Drawing.Point(17, 271)
        Me.chkAllowHold.Name = "chkAllowHold"
        Me.chkAllowHold.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowHold.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAllowHold.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllowHold.Properties.AutoHeight = False
        Me.chkAllowHold.Properties.Caption = "Allow 'Hold' at this stage"
        Me.chkAllowHold.Size = New System.Drawing.Size(155, 19)
        Me.chkAllowHold.TabIndex = 28
        Me.chkAllowHold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowHold.UseVisualStyleBackColor = False
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.AcceptsTab = False
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(255, 244)
        Me.txtNotes.MultiLine = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtNotes.Size = New System.Drawing.Size(566, 186)
        Me.txtNotes.TabIndex = 26
        Me.txtNotes.WordWrap = False
        '
        'chkBoardOKForNotes
        '
        Me.chkBoardOKForNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBoardOKForNotes.AutoCheck = False
        Me.chkBoardOKForNotes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBoardOKForNotes.Location = New System.Drawing.Point(746, 219)
        Me.chkBoardOKForNotes.Name = "chkBoardOKForNotes"
        Me.chkBoardOKForNotes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBoardOKForNotes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkBoardOKForNotes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBoardOKForNotes.Properties.AutoHeight = False
        Me.chkBoardOKForNotes.Properties.Caption = "Board OK"
        Me.chkBoardOKForNotes.Size = New System.Drawing.Size(75, 19)
        Me.chkBoardOKForNotes.TabIndex = 27
        Me.chkBoardOKForNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBoardOKForNotes.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(252, 228)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Internal Notes (private):"
        '
        'txtInstructions
        '
        Me.txtInstructions.AcceptsReturn = True
        Me.txtInstructions.AcceptsTab = False
        Me.txtInstructions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInstructions.Location = New System.Drawing.Point(255, 27)
        Me.txtInstructions.MultiLine = True
        Me.txtInstructions.Name = "txtInstructions"
        Me.txtInstructions.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtInstructions.Size = New System.Drawing.Size(566, 186)
        Me.txtInstructions.TabIndex = 21
        Me.txtInstructions.WordWrap = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(252, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(233, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Instructions for getting thru this stage (public):"
        '
        'chkCriticalPath
        '
        Me.chkCriticalPath.AutoCheck = False
        Me.chkCriticalPath.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCriticalPath.EditValue = True
        Me.chkCriticalPath.Location = New System.Drawing.Point(17, 221)
        Me.chkCriticalPath.Name = "chkCriticalPath"
        Me.chkCriticalPath.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCriticalPath.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCriticalPath.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCriticalPath.Properties.AutoHeight = False
        Me.chkCriticalPath.Properties.Caption = "This is a critical-path stage (if this stage is rejected, the entire process is re" &
    "jected)"
        Me.chkCriticalPath.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCriticalPath.Size = New System.Drawing.Size(229, 44)
        Me.chkCriticalPath.TabIndex = 19
        Me.chkCriticalPath.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCriticalPath.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(330, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "The following approvals are required to advance to the next stage:"
        '
        'chkApproveARC
        '
        Me.chkApproveARC.AutoCheck = False
        Me.chkApproveARC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproveARC.Location = New System.Drawing.Point(24, 57)
        Me.chkApproveARC.Name = "chkApproveARC"
        Me.chkApproveARC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkApproveARC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkApproveARC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkApproveARC.Properties.AutoHeight = False
        Me.chkApproveARC.Properties.Caption = "ARC Committee must approve"
        Me.chkApproveARC.Size = New System.Drawing.Size(178, 19)
        Me.chkApproveARC.TabIndex = 19
        Me.chkApproveARC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproveARC.UseVisualStyleBackColor = False
        '
        'chkApproveBoard
        '
        Me.chkApproveBoard.AutoCheck = False
        Me.chkApproveBoard.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproveBoard.Location = New System.Drawing.Point(24, 103)
        Me.chkApproveBoard.Name = "chkApproveBoard"
        Me.chkApproveBoard.Properties.Appearance.Options.UseTextOptions = True
        Me.chkApproveBoard.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkApproveBoard.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkApproveBoard.Properties.AutoHeight = False
        Me.chkApproveBoard.Properties.Caption = "Board must approve"
        Me.chkApproveBoard.Size = New System.Drawing.Size(130, 19)
        Me.chkApproveBoard.TabIndex = 18
        Me.chkApproveBoard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproveBoard.UseVisualStyleBackColor = False
        '
        'chkApproveManager
        '
        Me.chkApproveManager.AutoCheck = False
        Me.chkApproveManager.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproveManager.Location = New System.Drawing.Point(24, 34)
        Me.chkApproveManager.Name = "chkApproveManager"
        Me.chkApproveManager.Properties.Appearance.Options.UseTextOptions = True
        Me.chkApproveManager.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkApproveManager.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkApproveManager.Properties.AutoHeight = False
        Me.chkApproveManager.Properties.Caption = "Mgmt Co / Community Manager must approve"
        Me.chkApproveManager.Size = New System.Drawing.Size(263, 19)
        Me.chkApproveManager.TabIndex = 17
        Me.chkApproveManager.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproveManager.UseVisualStyleBackColor = False
        '
        'tvNotificationDeparture
        '
        Me.tvNotificationDeparture.AllowDragDrop = False
        Me.tvNotificationDeparture.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn2})
        Me.tvNotificationDeparture.ContextMenuStrip = Me.cmNotifications
        Me.tvNotificationDeparture.Enabled = False
        Me.tvNotificationDeparture.Location = New System.Drawing.Point(423, 142)
        Me.tvNotificationDeparture.Name = "tvNotificationDeparture"
        Me.tvNotificationDeparture.OptionsBehavior.Editable = False
        Me.tvNotificationDeparture.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvNotificationDeparture.OptionsCustomization.AllowBandMoving = False
        Me.tvNotificationDeparture.OptionsCustomization.AllowBandResizing = False
        Me.tvNotificationDeparture.OptionsCustomization.AllowColumnMoving = False
        Me.tvNotificationDeparture.OptionsCustomization.AllowColumnResizing = False
        Me.tvNotificationDeparture.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvNotificationDeparture.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvNotificationDeparture.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvNotificationDeparture.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.[None]
        Me.tvNotificationDeparture.OptionsView.ShowColumns = False
        Me.tvNotificationDeparture.OptionsView.ShowIndicator = False
        Me.tvNotificationDeparture.RowHeight = 22
        Me.tvNotificationDeparture.SelectedNode = Nothing
        Me.tvNotificationDeparture.SelectedNodes = Nothing
        Me.tvNotificationDeparture.Size = New System.Drawing.Size(311, 220)
        Me.tvNotificationDeparture.TabIndex = 32
        '
        'TreeListColumn2
        '
        Me.TreeListColumn2.Caption = " "
        Me.TreeListColumn2.FieldName = "TreeListColumn2"
        Me.TreeListColumn2.MinWidth = 34
        Me.TreeListColumn2.Name = "TreeListColumn2"
        Me.TreeListColumn2.Visible = True
        Me.TreeListColumn2.VisibleIndex = 0
        '
        'cmNotifications
        '
        Me.cmNotifications.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmNotificationsAddTemplate, Me.cmNotificationsRemoveTemplate, Me.ToolStripSeparator2, Me.cmNotificationsAddDoc, Me.cmNotificationsRemoveDoc, Me.ToolStripSeparator3, Me.cmNotificationsAssignAll, Me.ToolStripSeparator4, Me.cmNotificationsViewDoc})
        Me.cmNotifications.Name = "cmNotifications"
        Me.cmNotifications.Size = New System.Drawing.Size(237, 154)
        '
        'cmNotificationsAddTemplate
        '
        Me.cmNotificationsAddTemplate.Name = "cmNotificationsAddTemplate"
        Me.cmNotificationsAddTemplate.Size = New System.Drawing.Size(236, 22)
        Me.cmNotificationsAddTemplate.Text = "Add Template"
        '
        'cmNotificationsRemoveTemplate
        '
        Me.cmNotificationsRemoveTemplate.Name = "cmNotificationsRemoveTemplate"
        Me.cmNotificationsRemoveTemplate.Size = New System.Drawing.Size(236, 22)
        Me.cmNotificationsRemoveTemplate.Text = "Remove Template"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(233, 6)
        '
        'cmNotificationsAddDoc
        '
        Me.cmNotificationsAddDoc.Name = "cmNotificationsAddDoc"
        Me.cmNotificationsAddDoc.Size = New System.Drawing.Size(236, 22)
        Me.cmNotificationsAddDoc.Text = "Add Document"
        '
        'cmNotificationsRemoveDoc
        '
        Me.cmNotificationsRemoveDoc.Name = "cmNotificationsRemoveDoc"
        Me.cmNotificationsRemoveDoc.Size = New System.Drawing.Size(236, 22)
        Me.cmNotificationsRemoveDoc.Text = "Remove Document"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(233, 6)
        '
        'cmNotificationsAssignAll
        '
        Me.cmNotificationsAssignAll.Name = "cmNotificationsAssignAll"
        Me.cmNotificationsAssignAll.Size = New System.Drawing.Size(236, 22)
        Me.cmNotificationsAssignAll.Text = "Assign to all Submission Types"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(233, 6)
        '
        'cmNotificationsViewDoc
        '
        Me.cmNotificationsViewDoc.Name = "cmNotificationsViewDoc"
        Me.cmNotificationsViewDoc.Size = New System.Drawing.Size(236, 22)
        Me.cmNotificationsViewDoc.Text = "View Document"
        '
        'tvNotificationArrival
        '
        Me.tvNotificationArrival.AllowDragDrop = False
        Me.tvNotificationArrival.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn3})
        Me.tvNotificationArrival.ContextMenuStrip = Me.cmNotifications
        Me.tvNotificationArrival.Enabled = False
        Me.tvNotificationArrival.Location = New System.Drawing.Point(28, 142)
        Me.tvNotificationArrival.Name = "tvNotificationArrival"
        Me.tvNotificationArrival.OptionsBehavior.Editable = False
        Me.tvNotificationArrival.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvNotificationArrival.OptionsCustomization.AllowBandMoving = False
        Me.tvNotificationArrival.OptionsCustomization.AllowBandResizing = False
        Me.tvNotificationArrival.OptionsCustomization.AllowColumnMoving = False
        Me.tvNotificationArrival.OptionsCustomization.AllowColumnResizing = False
        Me.tvNotificationArrival.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvNotificationArrival.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvNotificationArrival.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvNotificationArrival.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.[None]
        Me.tvNotificationArrival.OptionsView.ShowColumns = False
        Me.tvNotificationArrival.OptionsView.ShowIndicator = False
        Me.tvNotificationArrival.RowHeight = 22
        Me.tvNotificationArrival.SelectedNode = Nothing
        Me.tvNotificationArrival.SelectedNodes = Nothing
        Me.tvNotificationArrival.Size = New System.Drawing.Size(311, 220)
        Me.tvNotificationArrival.TabIndex = 31
        '
        'TreeListColumn3
        '
        Me.TreeListColumn3.Caption = " "
        Me.TreeListColumn3.FieldName = "TreeListColumn3"
        Me.TreeListColumn3.MinWidth = 34
        Me.TreeListColumn3.Name = "TreeListColumn3"
        Me.TreeListColumn3.Visible = True
        Me.TreeListColumn3.VisibleIndex = 0
        '
        'chkLetterOnDeparture
        '
        Me.chkLetterOnDeparture.AutoCheck = False
        Me.chkLetterOnDeparture.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLetterOnDeparture.Enabled = False
        Me.chkLetterOnDeparture.Location = New System.Drawing.Point(423, 119)
        Me.chkLetterOnDeparture.Name = "chkLetterOnDeparture"
        Me.chkLetterOnDeparture.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLetterOnDeparture.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkLetterOnDeparture.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkLetterOnDeparture.Properties.AutoHeight = False
        Me.chkLetterOnDeparture.Properties.Caption = "Upon departure of this stage"
        Me.chkLetterOnDeparture.Size = New System.Drawing.Size(176, 19)
        Me.chkLetterOnDeparture.TabIndex = 30
        Me.chkLetterOnDeparture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLetterOnDeparture.UseVisualStyleBackColor = False
        '
        'chkLetterOnArrival
        '
        Me.chkLetterOnArrival.AutoCheck = False
        Me.chkLetterOnArrival.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLetterOnArrival.Enabled = False
        Me.chkLetterOnArrival.Location = New System.Drawing.Point(28, 119)
        Me.chkLetterOnArrival.Name = "chkLetterOnArrival"
        Me.chkLetterOnArrival.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLetterOnArrival.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkLetterOnArrival.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkLetterOnArrival.Properties.AutoHeight = False
        Me.chkLetterOnArrival.Properties.Caption = "Upon arrival at this stage"
        Me.chkLetterOnArrival.Size = New System.Drawing.Size(155, 19)
        Me.chkLetterOnArrival.TabIndex = 29
        Me.chkLetterOnArrival.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLetterOnArrival.UseVisualStyleBackColor = False
        '
        'chkSendLetter
        '
        Me.chkSendLetter.AutoCheck = False
        Me.chkSendLetter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.Location = New System.Drawing.Point(9, 96)
        Me.chkSendLetter.Name = "chkSendLetter"
        Me.chkSendLetter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendLetter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSendLetter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendLetter.Properties.AutoHeight = False
        Me.chkSendLetter.Properties.Caption = "Send letter to owner"
        Me.chkSendLetter.Size = New System.Drawing.Size(132, 19)
        Me.chkSendLetter.TabIndex = 28
        Me.chkSendLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.UseVisualStyleBackColor = False
        '
        'chkNoticeOnDeparture
        '
        Me.chkNoticeOnDeparture.AutoCheck = False
        Me.chkNoticeOnDeparture.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoticeOnDeparture.Enabled = False
        Me.chkNoticeOnDeparture.Location = New System.Drawing.Point(28, 58)
        Me.chkNoticeOnDeparture.Name = "chkNoticeOnDeparture"
        Me.chkNoticeOnDeparture.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoticeOnDeparture.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkNoticeOnDeparture.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkNoticeOnDeparture.Properties.AutoHeight = False
        Me.chkNoticeOnDeparture.Properties.Caption = "Upon departure of this stage"
        Me.chkNoticeOnDeparture.Size = New System.Drawing.Size(176, 19)
        Me.chkNoticeOnDeparture.TabIndex = 27
        Me.chkNoticeOnDeparture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoticeOnDeparture.UseVisualStyleBackColor = False
        '
        'chkNoticeOnArrival
        '
        Me.chkNoticeOnArrival.AutoCheck = False
        Me.chkNoticeOnArrival.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoticeOnArrival.Enabled = False
        Me.chkNoticeOnArrival.Location = New System.Drawing.Point(28, 35)
        Me.chkNoticeOnArrival.Name = "chkNoticeOnArrival"
        Me.chkNoticeOnArrival.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoticeOnArrival.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkNoticeOnArrival.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkNoticeOnArrival.Properties.AutoHeight = False
        Me.chkNoticeOnArrival.Properties.Caption = "Upon arrival at this stage"
        Me.chkNoticeOnArrival.Size = New System.Drawing.Size(155, 19)
        Me.chkNoticeOnArrival.TabIndex = 26
        Me.chkNoticeOnArrival.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoticeOnArrival.UseVisualStyleBackColor = False
        '
        'chkSendNotifications
        '
        Me.chkSendNotifications.AutoCheck = False
        Me.chkSendNotifications.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendNotifications.Location = New System.Drawing.Point(9, 12)
        Me.chkSendNotifications.Name = "chkSendNotifications"
        Me.chkSendNotifications.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendNotifications.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSendNotifications.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendNotifications.Properties.AutoHeight = False
        Me.chkSendNotifications.Properties.Caption = "Send notifications (emails/alerts)"
        Me.chkSendNotifications.Size = New System.Drawing.Size(193, 19)
        Me.chkSendNotifications.TabIndex = 25
        Me.chkSendNotifications.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendNotifications.UseVisualStyleBackColor = False
        '
        'tvOtherStages
        '
        Me.tvOtherStages.AllowDragDrop = False
        Me.tvOtherStages.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvOtherStages.Location = New System.Drawing.Point(459, 162)
        Me.tvOtherStages.Name = "tvOtherStages"
        Me.tvOtherStages.OptionsBehavior.Editable = False
        Me.tvOtherStages.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvOtherStages.OptionsCustomization.AllowBandMoving = False
        Me.tvOtherStages.OptionsCustomization.AllowBandResizing = False
        Me.tvOtherStages.OptionsCustomization.AllowColumnMoving = False
        Me.tvOtherStages.OptionsCustomization.AllowColumnResizing = False
        Me.tvOtherStages.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvOtherStages.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvOtherStages.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvOtherStages.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.[None]
        Me.tvOtherStages.OptionsView.ShowCheckBoxes = True
        Me.tvOtherStages.OptionsView.ShowColumns = False
        Me.tvOtherStages.OptionsView.ShowIndicator = False
        Me.tvOtherStages.RowHeight = 22
        Me.tvOtherStages.SelectedNode = Nothing
        Me.tvOtherStages.SelectedNodes = Nothing
        Me.tvOtherStages.Size = New System.Drawing.Size(235, 123)
        Me.tvOtherStages.TabIndex = 39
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
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(456, 146)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(180, 13)
        Me.Label19.TabIndex = 38
        Me.Label19.Text = "Other actions possible at this stage:"
        '
        'cboRejectStages
        '
        Me.cboRejectStages.AutoCompleteCustomSource = resources.GetObject("cboRejectStages.AutoCompleteCustomSource")
        Me.cboRejectStages.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRejectStages.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRejectStages.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRejectStages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRejectStages.DropDownWidth = 0
        Me.cboRejectStages.DroppedDown = False
        Me.cboRejectStages.FormattingEnabled = False
        Me.cboRejectStages.Location = New System.Drawing.Point(459, 112)
        Me.cboRejectStages.MaxDropDownItems = 7
        Me.cboRejectStages.Name = "cboRejectStages"
        Me.cboRejectStages.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRejectStages.Size = New System.Drawing.Size(235, 20)
        Me.cboRejectStages.Sorted = False
        Me.cboRejectStages.TabIndex = 37
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(456, 96)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(188, 13)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Next action if this stage is REJECTED:"
        '
        'cboApprovalStages
        '
        Me.cboApprovalStages.AutoCompleteCustomSource = resources.GetObject("cboApprovalStages.AutoCompleteCustomSource")
        Me.cboApprovalStages.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboApprovalStages.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboApprovalStages.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboApprovalStages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboApprovalStages.DropDownWidth = 0
        Me.cboApprovalStages.DroppedDown = False
        Me.cboApprovalStages.FormattingEnabled = False
        Me.cboApprovalStages.Location = New System.Drawing.Point(459, 62)
        Me.cboApprovalStages.MaxDropDownItems = 7
        Me.cboApprovalStages.Name = "cboApprovalStages"
        Me.cboApprovalStages.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboApprovalStages.Size = New System.Drawing.Size(235, 20)
        Me.cboApprovalStages.Sorted = False
        Me.cboApprovalStages.TabIndex = 35
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(456, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(191, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Next action if this stage is APPROVED:"
        '
        'pnlThirdWarning
        '
        Me.pnlThirdWarning.Controls.Add(Me.udThirdWarning)
        Me.pnlThirdWarning.Controls.Add(Me.chkThirdWarning)
        Me.pnlThirdWarning.Controls.Add(Me.Label16)
        Me.pnlThirdWarning.Location = New System.Drawing.Point(23, 172)
        Me.pnlThirdWarning.Name = "pnlThirdWarning"
        Me.pnlThirdWarning.Size = New System.Drawing.Size(296, 27)
        Me.pnlThirdWarning.TabIndex = 33
        Me.pnlThirdWarning.Visible = False
        '
        'udThirdWarning
        '
        Me.udThirdWarning.DecimalPlaces = 0
        Me.udThirdWarning.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udThirdWarning.Enabled = False
        Me.udThirdWarning.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udThirdWarning.Location = New System.Drawing.Point(101, 3)
        Me.udThirdWarning.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udThirdWarning.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udThirdWarning.Name = "udThirdWarning"
        Me.udThirdWarning.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.udThirdWarning.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udThirdWarning.Size = New System.Drawing.Size(51, 20)
        Me.udThirdWarning.TabIndex = 22
        Me.udThirdWarning.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.udThirdWarning.ThousandsSeparator = ","
        '
        'chkThirdWarning
        '
        Me.chkThirdWarning.AutoCheck = False
        Me.chkThirdWarning.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkThirdWarning.Location = New System.Drawing.Point(8, 4)
        Me.chkThirdWarning.Name = "chkThirdWarning"
        Me.chkThirdWarning.Properties.Appearance.Options.UseTextOptions = True
        Me.chkThirdWarning.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkThirdWarning.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkThirdWarning.Properties.AutoHeight = False
        Me.chkThirdWarning.Properties.Caption = "3rd warning:"
        Me.chkThirdWarning.Size = New System.Drawing.Size(92, 19)
        Me.chkThirdWarning.TabIndex = 26
        Me.chkThirdWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkThirdWarning.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(158, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(119, 13)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "days prior to expiration"
        '
        'pnlSecondWarning
        '
        Me.pnlSecondWarning.Controls.Add(Me.udSecondWarning)
        Me.pnlSecondWarning.Controls.Add(Me.chkSecondWarning)
        Me.pnlSecondWarning.Controls.Add(Me.Label14)
        Me.pnlSecondWarning.Location = New System.Drawing.Point(23, 144)
        Me.pnlSecondWarning.Name = "pnlSecondWarning"
        Me.pnlSecondWarning.Size = New System.Drawing.Size(296, 27)
        Me.pnlSecondWarning.TabIndex = 32
        Me.pnlSecondWarning.Visible = False
        '
        'udSecondWarning
        '
        Me.udSecondWarning.DecimalPlaces = 0
        Me.udSecondWarning.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSecondWarning.Enabled = False
        Me.udSecondWarning.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSecondWarning.Location = New System.Drawing.Point(101, 3)
        Me.udSecondWarning.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udSecondWarning.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udSecondWarning.Name = "udSecondWarning"
        Me.udSecondWarning.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.udSecondWarning.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udSecondWarning.Size = New System.Drawing.Size(51, 20)
        Me.udSecondWarning.TabIndex = 19
        Me.udSecondWarning.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.udSecondWarning.ThousandsSeparator = ","
        '
        'chkSecondWarning
        '
        Me.chkSecondWarning.AutoCheck = False
        Me.chkSecondWarning.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSecondWarning.Location = New System.Drawing.Point(8, 4)
        Me.chkSecondWarning.Name = "chkSecondWarning"
        Me.chkSecondWarning.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSecondWarning.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSecondWarning.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSecondWarning.Properties.AutoHeight = False
        Me.chkSecondWarning.Properties.Caption = "2nd warning:"
        Me.chkSecondWarning.Size = New System.Drawing.Size(95, 19)
        Me.chkSecondWarning.TabIndex = 25
        Me.chkSecondWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSecondWarning.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(158, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(119, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "days prior to expiration"
        '
        'pnlFirstWarning
        '
        Me.pnlFirstWarning.Controls.Add(Me.udFirstWarning)
        Me.pnlFirstWarning.Controls.Add(Me.chkFirstWarning)
        Me.pnlFirstWarning.Controls.Add(Me.Label13)
        Me.pnlFirstWarning.Controls.Add(Me.Label12)
        Me.pnlFirstWarning.Location = New System.Drawing.Point(23, 116)
        Me.pnlFirstWarning.Name = "pnlFirstWarning"
        Me.pnlFirstWarning.Size = New System.Drawing.Size(296, 27)
        Me.pnlFirstWarning.TabIndex = 31
        Me.pnlFirstWarning.Visible = False
        '
        'udFirstWarning
        '
        Me.udFirstWarning.DecimalPlaces = 0
        Me.udFirstWarning.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udFirstWarning.Enabled = False
        Me.udFirstWarning.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udFirstWarning.Location = New System.Drawing.Point(101, 3)
        Me.udFirstWarning.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udFirstWarning.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udFirstWarning.Name = "udFirstWarning"
        Me.udFirstWarning.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.udFirstWarning.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udFirstWarning.Size = New System.Drawing.Size(51, 20)
        Me.udFirstWarning.TabIndex = 16
        Me.udFirstWarning.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.udFirstWarning.ThousandsSeparator = ","
        '
        'chkFirstWarning
        '
        Me.chkFirstWarning.AutoCheck = False
        Me.chkFirstWarning.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFirstWarning.Enabled = False
        Me.chkFirstWarning.Location = New System.Drawing.Point(8, 4)
        Me.chkFirstWarning.Name = "chkFirstWarning"
        Me.chkFirstWarning.Properties.Appearance.Options.UseTextOptions = True
        Me.chkFirstWarning.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkFirstWarning.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkFirstWarning.Properties.AutoHeight = False
        Me.chkFirstWarning.Size = New System.Drawing.Size(15, 19)
        Me.chkFirstWarning.TabIndex = 27
        Me.chkFirstWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFirstWarning.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(158, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "days prior to expiration"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(24, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "1st warning:"
        '
        'tvChecklistItems
        '
        Me.tvChecklistItems.AllowDragDrop = False
        Me.tvChecklistItems.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn4})
        Me.tvChecklistItems.ContextMenuStrip = Me.cmChecklist
        Me.tvChecklistItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvChecklistItems.Location = New System.Drawing.Point(0, 0)
        Me.tvChecklistItems.Name = "tvChecklistItems"
        Me.tvChecklistItems.OptionsBehavior.Editable = False
        Me.tvChecklistItems.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvChecklistItems.OptionsCustomization.AllowBandMoving = False
        Me.tvChecklistItems.OptionsCustomization.AllowBandResizing = False
        Me.tvChecklistItems.OptionsCustomization.AllowColumnMoving = False
        Me.tvChecklistItems.OptionsCustomization.AllowColumnResizing = False
        Me.tvChecklistItems.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvChecklistItems.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvChecklistItems.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvChecklistItems.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.[None]
        Me.tvChecklistItems.OptionsView.ShowColumns = False
        Me.tvChecklistItems.OptionsView.ShowIndicator = False
        Me.tvChecklistItems.RowHeight = 22
        Me.tvChecklistItems.SelectedNode = Nothing
        Me.tvChecklistItems.SelectedNodes = Nothing
        Me.tvChecklistItems.Size = New System.Drawing.Size(861, 474)
        Me.tvChecklistItems.TabIndex = 32
        '
        'TreeListColumn4
        '
        Me.TreeListColumn4.Caption = " "
        Me.TreeListColumn4.FieldName = "TreeListColumn4"
        Me.TreeListColumn4.MinWidth = 34
        Me.TreeListColumn4.Name = "TreeListColumn4"
        Me.TreeListColumn4.Visible = True
        Me.TreeListColumn4.VisibleIndex = 0
        '
        'cmChecklist
        '
        Me.cmChecklist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmChecklistAdd, Me.cmChecklistEdit, Me.cmChecklistDelete, Me.ToolStripSeparator1, Me.cmChecklistAssignAll})
        Me.cmChecklist.Name = "cmChecklist"
        Me.cmChecklist.Size = New System.Drawing.Size(237, 98)
        '
        'cmChecklistAdd
        '
        Me.cmChecklistAdd.Name = "cmChecklistAdd"
        Me.cmChecklistAdd.Size = New System.Drawing.Size(236, 22)
        Me.cmChecklistAdd.Text = "Add Checklist Item"
        '
        'cmChecklistEdit
        '
        Me.cmChecklistEdit.Name = "cmChecklistEdit"
        Me.cmChecklistEdit.Size = New System.Drawing.Size(236, 22)
        Me.cmChecklistEdit.Text = "Edit Checklist Item"
        '
        'cmChecklistDelete
        '
        Me.cmChecklistDelete.Name = "cmChecklistDelete"
        Me.cmChecklistDelete.Size = New System.Drawing.Size(236, 22)
        Me.cmChecklistDelete.Text = "Delete Checklist Item"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        '
        'cmChecklistAssignAll
        '
        Me.cmChecklistAssignAll.Name = "cmChecklistAssignAll"
        Me.cmChecklistAssignAll.Size = New System.Drawing.Size(236, 22)
        Me.cmChecklistAssignAll.Text = "Assign to all Submission Types"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(667, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Status Text:"
        '
        'txtStatus
        '
        Me.txtStatus.AcceptsReturn = False
        Me.txtStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.AutoCompleteCustomSource = Nothing
        Me.txtStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStatus.Location = New System.Drawing.Point(670, 26)
        Me.txtStatus.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.PasswordChar = ""
        Me.txtStatus.ShortCutsEnabled = False
        Me.txtStatus.Size = New System.Drawing.Size(195, 20)
        Me.txtStatus.TabIndex = 21
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.delete
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(798, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 27)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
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
        Me.btnSave.Image = My.Resources.Resources.accept
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(724, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(68, 27)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Controls.Add(Me.btnSave)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 568)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(871, 37)
        Me.pnlBottom.TabIndex = 23
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtName)
        Me.pnlTop.Controls.Add(Me.txtCode)
        Me.pnlTop.Controls.Add(Me.Label17)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.txtStatus)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(871, 62)
        Me.pnlTop.TabIndex = 24
        '
        'pnlBody
        '
        Me.pnlBody.Controls.Add(Me.tabMainDX)
        Me.pnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBody.Location = New System.Drawing.Point(0, 62)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(871, 506)
        Me.pnlBody.TabIndex = 25
        '
        'tabMainDX
        '
        Me.tabMainDX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMainDX.Location = New System.Drawing.Point(2, 2)
        Me.tabMainDX.Name = "tabMainDX"
        Me.tabMainDX.SelectedTabPage = Me.tpGeneral
        Me.tabMainDX.Size = New System.Drawing.Size(867, 502)
        Me.tabMainDX.TabIndex = 0
        Me.tabMainDX.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneral, Me.tpApprovals, Me.tpNotifications, Me.tpExpirations, Me.tpFees, Me.tpChecklistItems})
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.chkAllowHold)
        Me.tpGeneral.Controls.Add(Me.Label3)
        Me.tpGeneral.Controls.Add(Me.txtNotes)
        Me.tpGeneral.Controls.Add(Me.Label8)
        Me.tpGeneral.Controls.Add(Me.chkBoardOKForNotes)
        Me.tpGeneral.Controls.Add(Me.cboStageTypes)
        Me.tpGeneral.Controls.Add(Me.Label11)
        Me.tpGeneral.Controls.Add(Me.cboResponsibleParties)
        Me.tpGeneral.Controls.Add(Me.txtInstructions)
        Me.tpGeneral.Controls.Add(Me.chkCriticalPath)
        Me.tpGeneral.Controls.Add(Me.Label10)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(861, 474)
        Me.tpGeneral.Text = "General"
        '
        'tpApprovals
        '
        Me.tpApprovals.Controls.Add(Me.Label9)
        Me.tpApprovals.Controls.Add(Me.chkApproveARC)
        Me.tpApprovals.Controls.Add(Me.chkVoteARC)
        Me.tpApprovals.Controls.Add(Me.chkApproveBoard)
        Me.tpApprovals.Controls.Add(Me.chkVoteBoard)
        Me.tpApprovals.Controls.Add(Me.chkApproveManager)
        Me.tpApprovals.Name = "tpApprovals"
        Me.tpApprovals.Size = New System.Drawing.Size(861, 474)
        Me.tpApprovals.Text = "Approvals"
        '
        'tpNotifications
        '
        Me.tpNotifications.Controls.Add(Me.tvNotificationDeparture)
        Me.tpNotifications.Controls.Add(Me.chkSendNotifications)
        Me.tpNotifications.Controls.Add(Me.tvNotificationArrival)
        Me.tpNotifications.Controls.Add(Me.chkNoticeOnArrival)
        Me.tpNotifications.Controls.Add(Me.chkLetterOnDeparture)
        Me.tpNotifications.Controls.Add(Me.chkNoticeOnDeparture)
        Me.tpNotifications.Controls.Add(Me.chkLetterOnArrival)
        Me.tpNotifications.Controls.Add(Me.chkSendLetter)
        Me.tpNotifications.Name = "tpNotifications"
        Me.tpNotifications.Size = New System.Drawing.Size(861, 474)
        Me.tpNotifications.Text = "Notifications"
        '
        'tpExpirations
        '
        Me.tpExpirations.Controls.Add(Me.tvOtherStages)
        Me.tpExpirations.Controls.Add(Me.Label4)
        Me.tpExpirations.Controls.Add(Me.Label19)
        Me.tpExpirations.Controls.Add(Me.pnlFirstWarning)
        Me.tpExpirations.Controls.Add(Me.cboRejectStages)
        Me.tpExpirations.Controls.Add(Me.Label6)
        Me.tpExpirations.Controls.Add(Me.Label18)
        Me.tpExpirations.Controls.Add(Me.udDuration)
        Me.tpExpirations.Controls.Add(Me.cboApprovalStages)
        Me.tpExpirations.Controls.Add(Me.chkSendExpiryWarnings)
        Me.tpExpirations.Controls.Add(Me.Label7)
        Me.tpExpirations.Controls.Add(Me.Label5)
        Me.tpExpirations.Controls.Add(Me.pnlThirdWarning)
        Me.tpExpirations.Controls.Add(Me.cboExpiryActions)
        Me.tpExpirations.Controls.Add(Me.pnlSecondWarning)
        Me.tpExpirations.Name = "tpExpirations"
        Me.tpExpirations.Size = New System.Drawing.Size(861, 474)
        Me.tpExpirations.Text = "Expirations && Next Actions"
        '
        'tpFees
        '
        Me.tpFees.Controls.Add(Me.dgFeesDX)
        Me.tpFees.Controls.Add(Me.tsFeesContainer)
        Me.tpFees.Name = "tpFees"
        Me.tpFees.Size = New System.Drawing.Size(861, 474)
        Me.tpFees.Text = "Fees / Deposits"
        '
        'dgFeesDX
        '
        Me.dgFeesDX.AllowGridPopupMenu = True
        Me.dgFeesDX.AllowUserToAddRows = False
        Me.dgFeesDX.AllowUserToDeleteRows = True
        Me.dgFeesDX.AllowUserToEditRows = False
        Me.dgFeesDX.AllowUserToOrderColumns = False
        Me.dgFeesDX.AllowUserToResizeColumns = False
        Me.dgFeesDX.AllowUserToResizeRows = False
        Me.dgFeesDX.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgFeesDX.AutoSelectFirstRow = True
        Me.dgFeesDX.AutoSizeColumnsMode = Nothing
        Me.dgFeesDX.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFeesDX.CellBorderStyle = Nothing
        Me.dgFeesDX.Cells = Nothing
        Me.dgFeesDX.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgFeesDX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFeesDX.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colType, Me.colAmount, Me.colDescription, Me.colFill})
        Me.dgFeesDX.CurrentCell = Nothing
        Me.dgFeesDX.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFeesDX.CustomDraw = False
        Me.dgFeesDX.CustomSort = False
        Me.dgFeesDX.DisableColumnChanging = False
        Me.dgFeesDX.DisableReorder = False
        Me.dgFeesDX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFeesDX.ExtraViewSettingsString = ""
        Me.dgFeesDX.Location = New System.Drawing.Point(0, 30)
        Me.dgFeesDX.MultiSelect = False
        Me.dgFeesDX.Name = "dgFeesDX"
        Me.dgFeesDX.ReadOnly = False
        Me.dgFeesDX.RowHeadersVisible = False
        Me.dgFeesDX.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFeesDX.Rows = CType(resources.GetObject("dgFeesDX.Rows"), System.Collections.ArrayList)
        Me.dgFeesDX.RowsDefaultCellStyle = Nothing
        Me.dgFeesDX.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFeesDX.SelectionMode = False
        Me.dgFeesDX.ShowEditingIcon = False
        Me.dgFeesDX.Size = New System.Drawing.Size(861, 444)
        Me.dgFeesDX.TabIndex = 1
        Me.dgFeesDX.ViewSettingsFolderName = "Caliber"
        '
        'colID
        '
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        Me.colID.Visible = False
        '
        'colType
        '
        Me.colType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'tsFeesContainer
        '
        Me.tsFeesContainer.CausesValidation = False
        Me.tsFeesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsFeesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsFeesContainer.Name = "tsFeesContainer"
        Me.tsFeesContainer.Size = New System.Drawing.Size(861, 30)
        Me.tsFeesContainer.Text = "StandaloneBarDockControl1"
        '
        'tpChecklistItems
        '
        Me.tpChecklistItems.Controls.Add(Me.tvChecklistItems)
        Me.tpChecklistItems.Name = "tpChecklistItems"
        Me.tpChecklistItems.Size = New System.Drawing.Size(861, 474)
        Me.tpChecklistItems.Text = "Checklist Items"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsFees})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsFeesContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsFeesAdd, Me.tsFeesEdit, Me.tsFeesDelete})
        Me.barMain.MaxItemId = 3
        '
        'tsFees
        '
        Me.tsFees.BarName = "Fees / Deposits"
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
        Me.tsFees.Text = "Fees / Deposits"
        '
        'tsFeesAdd
        '
        Me.tsFeesAdd.Caption = "New Fee / Deposit"
        Me.tsFeesAdd.Id = 0
        Me.tsFeesAdd.ImageUri.Uri = "AddItem"
        Me.tsFeesAdd.Name = "tsFeesAdd"
        '
        'tsFeesEdit
        '
        Me.tsFeesEdit.Caption = "Edit Fee / Deposit"
        Me.tsFeesEdit.Id = 1
        Me.tsFeesEdit.ImageUri.Uri = "Edit"
        Me.tsFeesEdit.Name = "tsFeesEdit"
        '
        'tsFeesDelete
        '
        Me.tsFeesDelete.Caption = "Delete Fee / Deposit"
        Me.tsFeesDelete.Id = 2
        Me.tsFeesDelete.ImageUri.Uri = "Delete"
        Me.tsFeesDelete.Name = "tsFeesDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(871, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 605)
        Me.barDockControlBottom.Size = New System.Drawing.Size(871, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 605)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(871, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 605)
        '
        'frmStage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 605)
        Me.Controls.Add(Me.pnlBody)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Stage - [Process]"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStageTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStageTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExpiryActions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExpiryActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendExpiryWarnings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendExpiryWarnings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVoteBoard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVoteBoard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVoteARC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVoteARC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResponsibleParties.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResponsibleParties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardOKForNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardOKForNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInstructions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCriticalPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCriticalPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproveARC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproveARC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproveBoard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproveBoard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproveManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproveManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvNotificationDeparture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmNotifications.ResumeLayout(False)
        CType(Me.tvNotificationArrival, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLetterOnDeparture.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLetterOnDeparture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLetterOnArrival.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLetterOnArrival, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoticeOnDeparture.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoticeOnDeparture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoticeOnArrival.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoticeOnArrival, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendNotifications.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendNotifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvOtherStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRejectStages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRejectStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboApprovalStages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboApprovalStages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThirdWarning.ResumeLayout(False)
        Me.pnlThirdWarning.PerformLayout()
        CType(Me.udThirdWarning.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udThirdWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThirdWarning.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThirdWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSecondWarning.ResumeLayout(False)
        Me.pnlSecondWarning.PerformLayout()
        CType(Me.udSecondWarning.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSecondWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecondWarning.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecondWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFirstWarning.ResumeLayout(False)
        Me.pnlFirstWarning.PerformLayout()
        CType(Me.udFirstWarning.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udFirstWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFirstWarning.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFirstWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvChecklistItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmChecklist.ResumeLayout(False)
        CType(Me.txtStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.pnlBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBody.ResumeLayout(False)
        CType(Me.tabMainDX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMainDX.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        Me.tpApprovals.ResumeLayout(False)
        Me.tpApprovals.PerformLayout()
        Me.tpNotifications.ResumeLayout(False)
        Me.tpExpirations.ResumeLayout(False)
        Me.tpExpirations.PerformLayout()
        Me.tpFees.ResumeLayout(False)
        CType(Me.dgFeesDX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpChecklistItems.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
