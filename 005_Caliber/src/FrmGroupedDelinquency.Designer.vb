Partial Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGroupedDelinquency))
        Me.pvDelinquency = New DevExpress.XtraBars.Ribbon.BackstageViewControl()
        Me.pgActions = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlActionsMain = New DevExpress.XtraEditors.PanelControl()
        Me.Label25 = New ControlsLib.DJLabel()
        Me.Panel5 = New DevExpress.XtraEditors.PanelControl()
        Me.dgLetters = New DevExpress.XtraGrid.GridControl()
        Me.cmnuLetters = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniViewDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvLetters = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Panel3 = New DevExpress.XtraEditors.PanelControl()
        Me.dgActions = New DevExpress.XtraGrid.GridControl()
        Me.gvActions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Label26 = New ControlsLib.DJLabel()
        Me.btnActionNow = New ControlsLib.DJButton()
        Me.Label28 = New ControlsLib.DJLabel()
        Me.cboNextActions = New ControlsLib.BMComboBox()
        Me.dpNextFollowUpDate = New ControlsLib.BMDatePicker()
        Me.Label27 = New ControlsLib.DJLabel()
        Me.pgInfo = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlInfoMain = New DevExpress.XtraEditors.PanelControl()
        Me.btnCloseDelinquencies = New ControlsLib.DJButton()
        Me.cmbManualReasons = New ControlsLib.BMComboBox()
        Me.Label5 = New ControlsLib.DJLabel()
        Me.cmbVendor = New ControlsLib.BMComboBox()
        Me.chkManualONly = New ControlsLib.TGCheckBox()
        Me.lblCurrentStage = New ControlsLib.DJLabel()
        Me.lblDelinquencyDate = New ControlsLib.DJLabel()
        Me.btnSendStatement = New ControlsLib.DJButton()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.txtProcessName = New ControlsLib.DJTextBox()
        Me.lblFollowUpDate = New ControlsLib.DJLabel()
        Me.btnSend = New ControlsLib.DJButton()
        Me.Label18 = New ControlsLib.DJLabel()
        Me.Label17 = New ControlsLib.DJLabel()
        Me.Label6 = New ControlsLib.DJLabel()
        Me.cboStatus = New ControlsLib.BMComboBox()
        Me.dgSummary = New DevExpress.XtraGrid.GridControl()
        Me.gvSummary = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pgFees = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlFeesMain = New DevExpress.XtraEditors.PanelControl()
        Me.Label23 = New ControlsLib.DJLabel()
        Me.Label35 = New ControlsLib.DJLabel()
        Me.dgFines = New DevExpress.XtraGrid.GridControl()
        Me.gvFees = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtNextFine = New ControlsLib.DJTextBox()
        Me.txtTotalFine = New ControlsLib.DJTextBox()
        Me.Label36 = New ControlsLib.DJLabel()
        Me.Label34 = New ControlsLib.DJLabel()
        Me.Label33 = New ControlsLib.DJLabel()
        Me.pgNotes = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlNotesMain = New DevExpress.XtraEditors.PanelControl()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.dgNotes = New DevExpress.XtraGrid.GridControl()
        Me.gvNotes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pgCharges = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.Panel8 = New DevExpress.XtraEditors.PanelControl()
        Me.dgCharges = New DevExpress.XtraGrid.GridControl()
        Me.gvCharges = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pgDocuments = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlDocsMain = New DevExpress.XtraEditors.PanelControl()
        Me.dgDocuments = New DevExpress.XtraGrid.GridControl()
        Me.cmDocs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniViewDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvDocuments = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BackstageViewTabItem2 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem1 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem3 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem4 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem5 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem6 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.RadPanel1 = New DevExpress.XtraEditors.PanelControl()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.lblAddress = New ControlsLib.DJLabel()
        Me.chkOwner = New ControlsLib.TGCheckBox()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.Label8 = New ControlsLib.DJLabel()
        Me.chkOccupant = New ControlsLib.TGCheckBox()
        Me.lblRecipient = New ControlsLib.DJLabel()
        Me.lblHCommunity = New ControlsLib.DJLabel()
        Me.lblHUnitNumber = New ControlsLib.DJLabel()
        Me.lblClient = New ControlsLib.DJLabel()
        Me.lblGroup = New ControlsLib.DJLabel()
        Me.lblLotNumber = New ControlsLib.DJLabel()
        Me.RadPanel2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgTrafficLights = New System.Windows.Forms.ImageList(Me.components)
        Me.RadContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pd = New System.Windows.Forms.PrintDialog()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiViewNote = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.pvDelinquency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pvDelinquency.SuspendLayout()
        Me.pgActions.SuspendLayout()
        CType(Me.pnlActionsMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActionsMain.SuspendLayout()
        CType(Me.Panel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLetters.SuspendLayout()
        CType(Me.gvLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActionNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgInfo.SuspendLayout()
        CType(Me.pnlInfoMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInfoMain.SuspendLayout()
        CType(Me.btnCloseDelinquencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbManualReasons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbManualReasons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualONly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualONly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSendStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgFees.SuspendLayout()
        CType(Me.pnlFeesMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFeesMain.SuspendLayout()
        CType(Me.dgFines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNextFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgNotes.SuspendLayout()
        CType(Me.pnlNotesMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotesMain.SuspendLayout()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgCharges.SuspendLayout()
        CType(Me.Panel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.dgCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgDocuments.SuspendLayout()
        CType(Me.pnlDocsMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocsMain.SuspendLayout()
        CType(Me.dgDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmDocs.SuspendLayout()
        CType(Me.gvDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPanel1.SuspendLayout()
        CType(Me.chkOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPanel2.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmImage.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pvDelinquency
        '
        Me.pvDelinquency.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pvDelinquency.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pvDelinquency.Appearance.Options.UseBackColor = True
        Me.pvDelinquency.ColorScheme = DevExpress.XtraBars.Ribbon.RibbonControlColorScheme.Yellow
        Me.pvDelinquency.Controls.Add(Me.pgActions)
        Me.pvDelinquency.Controls.Add(Me.pgInfo)
        Me.pvDelinquency.Controls.Add(Me.pgFees)
        Me.pvDelinquency.Controls.Add(Me.pgNotes)
        Me.pvDelinquency.Controls.Add(Me.pgCharges)
        Me.pvDelinquency.Controls.Add(Me.pgDocuments)
        Me.pvDelinquency.Items.Add(Me.BackstageViewTabItem2)
        Me.pvDelinquency.Items.Add(Me.BackstageViewTabItem1)
        Me.pvDelinquency.Items.Add(Me.BackstageViewTabItem3)
        Me.pvDelinquency.Items.Add(Me.BackstageViewTabItem4)
        Me.pvDelinquency.Items.Add(Me.BackstageViewTabItem5)
        Me.pvDelinquency.Items.Add(Me.BackstageViewTabItem6)
        Me.pvDelinquency.Location = New System.Drawing.Point(0, 99)
        Me.pvDelinquency.Name = "pvDelinquency"
        Me.pvDelinquency.SelectedTab = Me.BackstageViewTabItem2
        Me.pvDelinquency.SelectedTabIndex = 0
        Me.pvDelinquency.Size = New System.Drawing.Size(738, 362)
        Me.pvDelinquency.TabIndex = 0
        '
        'pgActions
        '
        Me.pgActions.Controls.Add(Me.pnlActionsMain)
        Me.pgActions.Location = New System.Drawing.Point(163, 0)
        Me.pgActions.Name = "pgActions"
        Me.pgActions.Size = New System.Drawing.Size(575, 362)
        Me.pgActions.TabIndex = 0
        '
        'pnlActionsMain
        '
        Me.pnlActionsMain.Controls.Add(Me.Label25)
        Me.pnlActionsMain.Controls.Add(Me.Panel5)
        Me.pnlActionsMain.Controls.Add(Me.Panel3)
        Me.pnlActionsMain.Controls.Add(Me.Label26)
        Me.pnlActionsMain.Controls.Add(Me.btnActionNow)
        Me.pnlActionsMain.Controls.Add(Me.Label28)
        Me.pnlActionsMain.Controls.Add(Me.cboNextActions)
        Me.pnlActionsMain.Controls.Add(Me.dpNextFollowUpDate)
        Me.pnlActionsMain.Controls.Add(Me.Label27)
        Me.pnlActionsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActionsMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlActionsMain.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlActionsMain.Name = "pnlActionsMain"
        Me.pnlActionsMain.Size = New System.Drawing.Size(575, 362)
        Me.pnlActionsMain.TabIndex = 75
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Appearance.Options.UseBackColor = True
        Me.Label25.Location = New System.Drawing.Point(312, 67)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(88, 13)
        Me.Label25.TabIndex = 60
        Me.Label25.Text = "History of Letters:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.dgLetters)
        Me.Panel5.Location = New System.Drawing.Point(314, 83)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(250, 274)
        Me.Panel5.TabIndex = 73
        '
        'dgLetters
        '
        Me.dgLetters.ContextMenuStrip = Me.cmnuLetters
        Me.dgLetters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLetters.Location = New System.Drawing.Point(2, 2)
        Me.dgLetters.MainView = Me.gvLetters
        Me.dgLetters.Name = "dgLetters"
        Me.dgLetters.Size = New System.Drawing.Size(246, 270)
        Me.dgLetters.TabIndex = 59
        Me.dgLetters.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLetters})
        '
        'cmnuLetters
        '
        Me.cmnuLetters.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuLetters.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReprintToolStripMenuItem, Me.mniViewDocument, Me.DeleteToolStripMenuItem})
        Me.cmnuLetters.Name = "cmnuLetters"
        Me.cmnuLetters.Size = New System.Drawing.Size(113, 70)
        '
        'ReprintToolStripMenuItem
        '
        Me.ReprintToolStripMenuItem.Name = "ReprintToolStripMenuItem"
        Me.ReprintToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ReprintToolStripMenuItem.Text = "Reprint"
        '
        'mniViewDocument
        '
        Me.mniViewDocument.Name = "mniViewDocument"
        Me.mniViewDocument.Size = New System.Drawing.Size(112, 22)
        Me.mniViewDocument.Text = "View"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'gvLetters
        '
        Me.gvLetters.ActiveFilterEnabled = False
        Me.gvLetters.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvLetters.GridControl = Me.dgLetters
        Me.gvLetters.Name = "gvLetters"
        Me.gvLetters.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLetters.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLetters.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLetters.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLetters.OptionsBehavior.Editable = False
        Me.gvLetters.OptionsCustomization.AllowGroup = False
        Me.gvLetters.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvLetters.OptionsSelection.UseIndicatorForSelection = False
        Me.gvLetters.OptionsView.ColumnAutoWidth = False
        Me.gvLetters.OptionsView.EnableAppearanceOddRow = True
        Me.gvLetters.OptionsView.ShowDetailButtons = False
        Me.gvLetters.OptionsView.ShowGroupPanel = False
        Me.gvLetters.OptionsView.ShowIndicator = False
        Me.gvLetters.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLetters.RowHeight = 22
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.dgActions)
        Me.Panel3.Location = New System.Drawing.Point(11, 83)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(280, 274)
        Me.Panel3.TabIndex = 72
        '
        'dgActions
        '
        Me.dgActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActions.Location = New System.Drawing.Point(2, 2)
        Me.dgActions.MainView = Me.gvActions
        Me.dgActions.Name = "dgActions"
        Me.dgActions.Size = New System.Drawing.Size(276, 270)
        Me.dgActions.TabIndex = 59
        Me.dgActions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvActions})
        '
        'gvActions
        '
        Me.gvActions.ActiveFilterEnabled = False
        Me.gvActions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvActions.GridControl = Me.dgActions
        Me.gvActions.Name = "gvActions"
        Me.gvActions.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvActions.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvActions.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvActions.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvActions.OptionsBehavior.Editable = False
        Me.gvActions.OptionsCustomization.AllowGroup = False
        Me.gvActions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvActions.OptionsSelection.UseIndicatorForSelection = False
        Me.gvActions.OptionsView.ColumnAutoWidth = False
        Me.gvActions.OptionsView.EnableAppearanceOddRow = True
        Me.gvActions.OptionsView.ShowDetailButtons = False
        Me.gvActions.OptionsView.ShowGroupPanel = False
        Me.gvActions.OptionsView.ShowIndicator = False
        Me.gvActions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvActions.RowHeight = 22
        '
        'Label26
        '
        Me.Label26.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Appearance.Options.UseBackColor = True
        Me.Label26.Location = New System.Drawing.Point(8, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(58, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Next Stage:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnActionNow
        '
        Me.btnActionNow.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnActionNow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.ImageKey = ""
        Me.btnActionNow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnActionNow.Location = New System.Drawing.Point(194, 35)
        Me.btnActionNow.Name = "btnActionNow"
        Me.btnActionNow.Size = New System.Drawing.Size(113, 20)
        Me.btnActionNow.TabIndex = 70
        Me.btnActionNow.Text = "Take This Action Now"
        Me.btnActionNow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnActionNow.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Appearance.Options.UseBackColor = True
        Me.Label28.Location = New System.Drawing.Point(8, 67)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(214, 13)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "History of Actions taken on this delinquency:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNextActions
        '
        Me.cboNextActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNextActions.AutoCompleteCustomSource = resources.GetObject("cboNextActions.AutoCompleteCustomSource")
        Me.cboNextActions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNextActions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNextActions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNextActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNextActions.DropDownWidth = 0
        Me.cboNextActions.DroppedDown = False
        Me.cboNextActions.FormattingEnabled = False
        Me.cboNextActions.Location = New System.Drawing.Point(93, 8)
        Me.cboNextActions.MaxDropDownItems = 7
        Me.cboNextActions.Name = "cboNextActions"
        Me.cboNextActions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNextActions.Size = New System.Drawing.Size(472, 20)
        Me.cboNextActions.Sorted = False
        Me.cboNextActions.TabIndex = 68
        '
        'dpNextFollowUpDate
        '
        Me.dpNextFollowUpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpNextFollowUpDate.Checked = False
        Me.dpNextFollowUpDate.CustomFormat = "d"
        Me.dpNextFollowUpDate.DisplayWhenDisabled = False
        Me.dpNextFollowUpDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpNextFollowUpDate.Format = Nothing
        Me.dpNextFollowUpDate.Location = New System.Drawing.Point(93, 35)
        Me.dpNextFollowUpDate.Name = "dpNextFollowUpDate"
        Me.dpNextFollowUpDate.OverrideParentEnabledCheck = False
        Me.dpNextFollowUpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.NullText = " "
        Me.dpNextFollowUpDate.ShowCheckBox = False
        Me.dpNextFollowUpDate.Size = New System.Drawing.Size(95, 20)
        Me.dpNextFollowUpDate.TabIndex = 67
        Me.dpNextFollowUpDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label27
        '
        Me.Label27.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Appearance.Options.UseBackColor = True
        Me.Label27.Location = New System.Drawing.Point(8, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(72, 13)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Scheduled For:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgInfo
        '
        Me.pgInfo.Controls.Add(Me.pnlInfoMain)
        Me.pgInfo.Location = New System.Drawing.Point(163, 0)
        Me.pgInfo.Name = "pgInfo"
        Me.pgInfo.Size = New System.Drawing.Size(575, 362)
        Me.pgInfo.TabIndex = 0
        '
        'pnlInfoMain
        '
        Me.pnlInfoMain.Controls.Add(Me.btnCloseDelinquencies)
        Me.pnlInfoMain.Controls.Add(Me.cmbManualReasons)
        Me.pnlInfoMain.Controls.Add(Me.Label5)
        Me.pnlInfoMain.Controls.Add(Me.cmbVendor)
        Me.pnlInfoMain.Controls.Add(Me.chkManualONly)
        Me.pnlInfoMain.Controls.Add(Me.lblCurrentStage)
        Me.pnlInfoMain.Controls.Add(Me.lblDelinquencyDate)
        Me.pnlInfoMain.Controls.Add(Me.btnSendStatement)
        Me.pnlInfoMain.Controls.Add(Me.Label3)
        Me.pnlInfoMain.Controls.Add(Me.Label2)
        Me.pnlInfoMain.Controls.Add(Me.txtProcessName)
        Me.pnlInfoMain.Controls.Add(Me.lblFollowUpDate)
        Me.pnlInfoMain.Controls.Add(Me.btnSend)
        Me.pnlInfoMain.Controls.Add(Me.Label18)
        Me.pnlInfoMain.Controls.Add(Me.Label17)
        Me.pnlInfoMain.Controls.Add(Me.Label6)
        Me.pnlInfoMain.Controls.Add(Me.cboStatus)
        Me.pnlInfoMain.Controls.Add(Me.dgSummary)
        Me.pnlInfoMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfoMain.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlInfoMain.Name = "pnlInfoMain"
        Me.pnlInfoMain.Size = New System.Drawing.Size(575, 362)
        Me.pnlInfoMain.TabIndex = 43
        '
        'btnCloseDelinquencies
        '
        Me.btnCloseDelinquencies.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseDelinquencies.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseDelinquencies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseDelinquencies.ImageKey = ""
        Me.btnCloseDelinquencies.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCloseDelinquencies.Location = New System.Drawing.Point(233, 51)
        Me.btnCloseDelinquencies.Name = "btnCloseDelinquencies"
        Me.btnCloseDelinquencies.Size = New System.Drawing.Size(110, 20)
        Me.btnCloseDelinquencies.TabIndex = 71
        Me.btnCloseDelinquencies.Text = "Close Delinquencies"
        Me.btnCloseDelinquencies.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseDelinquencies.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseDelinquencies.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCloseDelinquencies.UseVisualStyleBackColor = False
        '
        'cmbManualReasons
        '
        Me.cmbManualReasons.AutoCompleteCustomSource = resources.GetObject("cmbManualReasons.AutoCompleteCustomSource")
        Me.cmbManualReasons.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbManualReasons.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbManualReasons.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbManualReasons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbManualReasons.DropDownWidth = 0
        Me.cmbManualReasons.DroppedDown = False
        Me.cmbManualReasons.FormattingEnabled = False
        Me.cmbManualReasons.Items.Add("Open")
        Me.cmbManualReasons.Items.Add("Closed")
        Me.cmbManualReasons.Location = New System.Drawing.Point(189, 117)
        Me.cmbManualReasons.MaxDropDownItems = 7
        Me.cmbManualReasons.Name = "cmbManualReasons"
        Me.cmbManualReasons.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbManualReasons.Properties.Items.AddRange(New Object() {"Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed"})
        Me.cmbManualReasons.Size = New System.Drawing.Size(242, 20)
        Me.cmbManualReasons.Sorted = False
        Me.cmbManualReasons.TabIndex = 42
        Me.cmbManualReasons.Visible = False
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Location = New System.Drawing.Point(10, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Assigned Vendor:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Visible = False
        '
        'cmbVendor
        '
        Me.cmbVendor.AutoCompleteCustomSource = resources.GetObject("cmbVendor.AutoCompleteCustomSource")
        Me.cmbVendor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbVendor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbVendor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbVendor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVendor.DropDownWidth = 0
        Me.cmbVendor.DroppedDown = False
        Me.cmbVendor.FormattingEnabled = False
        Me.cmbVendor.Items.Add("Open")
        Me.cmbVendor.Items.Add("Closed")
        Me.cmbVendor.Location = New System.Drawing.Point(123, 141)
        Me.cmbVendor.MaxDropDownItems = 7
        Me.cmbVendor.Name = "cmbVendor"
        Me.cmbVendor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbVendor.Properties.Items.AddRange(New Object() {"Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed", "Open", "Closed"})
        Me.cmbVendor.Size = New System.Drawing.Size(308, 20)
        Me.cmbVendor.Sorted = False
        Me.cmbVendor.TabIndex = 41
        Me.cmbVendor.Visible = False
        '
        'chkManualONly
        '
        Me.chkManualONly.AutoCheck = False
        Me.chkManualONly.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManualONly.Location = New System.Drawing.Point(14, 120)
        Me.chkManualONly.Name = "chkManualONly"
        Me.chkManualONly.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkManualONly.Properties.Appearance.Options.UseBackColor = True
        Me.chkManualONly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkManualONly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualONly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkManualONly.Properties.AutoHeight = False
        Me.chkManualONly.Properties.Caption = "Set to manual process only."
        Me.chkManualONly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualONly.Size = New System.Drawing.Size(167, 19)
        Me.chkManualONly.TabIndex = 39
        Me.chkManualONly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManualONly.UseVisualStyleBackColor = False
        Me.chkManualONly.Visible = False
        '
        'lblCurrentStage
        '
        Me.lblCurrentStage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentStage.Appearance.Options.UseBackColor = True
        Me.lblCurrentStage.Location = New System.Drawing.Point(122, 33)
        Me.lblCurrentStage.Name = "lblCurrentStage"
        Me.lblCurrentStage.Size = New System.Drawing.Size(75, 13)
        Me.lblCurrentStage.TabIndex = 38
        Me.lblCurrentStage.Text = "lblCurrentStage"
        Me.lblCurrentStage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDelinquencyDate
        '
        Me.lblDelinquencyDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDelinquencyDate.Appearance.Options.UseBackColor = True
        Me.lblDelinquencyDate.Location = New System.Drawing.Point(120, 77)
        Me.lblDelinquencyDate.Name = "lblDelinquencyDate"
        Me.lblDelinquencyDate.Size = New System.Drawing.Size(31, 13)
        Me.lblDelinquencyDate.TabIndex = 37
        Me.lblDelinquencyDate.Text = "Label5"
        Me.lblDelinquencyDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSendStatement
        '
        Me.btnSendStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendStatement.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSendStatement.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.ImageKey = ""
        Me.btnSendStatement.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSendStatement.Location = New System.Drawing.Point(424, 126)
        Me.btnSendStatement.Name = "btnSendStatement"
        Me.btnSendStatement.Size = New System.Drawing.Size(142, 23)
        Me.btnSendStatement.TabIndex = 36
        Me.btnSendStatement.Text = "Send Statement"
        Me.btnSendStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSendStatement.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(10, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Delinquency Stage:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(10, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Process Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Location = New System.Drawing.Point(123, 7)
        Me.txtProcessName.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.Properties.ReadOnly = True
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(220, 20)
        Me.txtProcessName.TabIndex = 32
        Me.txtProcessName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFollowUpDate
        '
        Me.lblFollowUpDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFollowUpDate.Appearance.Options.UseBackColor = True
        Me.lblFollowUpDate.Location = New System.Drawing.Point(120, 99)
        Me.lblFollowUpDate.Name = "lblFollowUpDate"
        Me.lblFollowUpDate.Size = New System.Drawing.Size(76, 13)
        Me.lblFollowUpDate.TabIndex = 31
        Me.lblFollowUpDate.Text = "lblFollowUpDate"
        Me.lblFollowUpDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSend.Location = New System.Drawing.Point(424, 155)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(142, 23)
        Me.btnSend.TabIndex = 29
        Me.btnSend.Text = "Send Notification Letter"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Appearance.Options.UseBackColor = True
        Me.Label18.Location = New System.Drawing.Point(11, 77)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Delinquency Date:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Appearance.Options.UseBackColor = True
        Me.Label17.Location = New System.Drawing.Point(10, 55)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Delinquency Status:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(12, 99)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Next Stage Date:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboStatus
        '
        Me.cboStatus.AutoCompleteCustomSource = resources.GetObject("cboStatus.AutoCompleteCustomSource")
        Me.cboStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.DropDownWidth = 0
        Me.cboStatus.DroppedDown = False
        Me.cboStatus.FormattingEnabled = False
        Me.cboStatus.Items.Add("Open")
        Me.cboStatus.Items.Add("Closed")
        Me.cboStatus.Location = New System.Drawing.Point(123, 51)
        Me.cboStatus.MaxDropDownItems = 7
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStatus.Size = New System.Drawing.Size(97, 20)
        Me.cboStatus.Sorted = False
        Me.cboStatus.TabIndex = 24
        '
        'dgSummary
        '
        Me.dgSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSummary.Location = New System.Drawing.Point(4, 183)
        Me.dgSummary.MainView = Me.gvSummary
        Me.dgSummary.Name = "dgSummary"
        Me.dgSummary.Size = New System.Drawing.Size(568, 176)
        Me.dgSummary.TabIndex = 0
        Me.dgSummary.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSummary})
        '
        'gvSummary
        '
        Me.gvSummary.ActiveFilterEnabled = False
        Me.gvSummary.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvSummary.GridControl = Me.dgSummary
        Me.gvSummary.Name = "gvSummary"
        Me.gvSummary.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSummary.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSummary.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSummary.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSummary.OptionsBehavior.Editable = False
        Me.gvSummary.OptionsCustomization.AllowGroup = False
        Me.gvSummary.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSummary.OptionsSelection.UseIndicatorForSelection = False
        Me.gvSummary.OptionsView.ColumnAutoWidth = False
        Me.gvSummary.OptionsView.EnableAppearanceOddRow = True
        Me.gvSummary.OptionsView.ShowDetailButtons = False
        Me.gvSummary.OptionsView.ShowGroupPanel = False
        Me.gvSummary.OptionsView.ShowIndicator = False
        Me.gvSummary.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSummary.RowHeight = 22
        '
        'pgFees
        '
        Me.pgFees.Controls.Add(Me.pnlFeesMain)
        Me.pgFees.Location = New System.Drawing.Point(163, 0)
        Me.pgFees.Name = "pgFees"
        Me.pgFees.Size = New System.Drawing.Size(575, 362)
        Me.pgFees.TabIndex = 0
        '
        'pnlFeesMain
        '
        Me.pnlFeesMain.Controls.Add(Me.Label23)
        Me.pnlFeesMain.Controls.Add(Me.Label35)
        Me.pnlFeesMain.Controls.Add(Me.dgFines)
        Me.pnlFeesMain.Controls.Add(Me.txtNextFine)
        Me.pnlFeesMain.Controls.Add(Me.txtTotalFine)
        Me.pnlFeesMain.Controls.Add(Me.Label36)
        Me.pnlFeesMain.Controls.Add(Me.Label34)
        Me.pnlFeesMain.Controls.Add(Me.Label33)
        Me.pnlFeesMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFeesMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlFeesMain.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlFeesMain.Name = "pnlFeesMain"
        Me.pnlFeesMain.Size = New System.Drawing.Size(575, 362)
        Me.pnlFeesMain.TabIndex = 55
        '
        'Label23
        '
        Me.Label23.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Appearance.Options.UseBackColor = True
        Me.Label23.Location = New System.Drawing.Point(8, 69)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(59, 13)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = "Fee History:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Appearance.Options.UseBackColor = True
        Me.Label35.Location = New System.Drawing.Point(8, 38)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(128, 13)
        Me.Label35.TabIndex = 35
        Me.Label35.Text = "Next Fee (if not resolved):"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgFines
        '
        Me.dgFines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFines.Location = New System.Drawing.Point(8, 85)
        Me.dgFines.MainView = Me.gvFees
        Me.dgFines.Name = "dgFines"
        Me.dgFines.Size = New System.Drawing.Size(554, 239)
        Me.dgFines.TabIndex = 52
        Me.dgFines.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFees})
        '
        'gvFees
        '
        Me.gvFees.ActiveFilterEnabled = False
        Me.gvFees.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvFees.GridControl = Me.dgFines
        Me.gvFees.Name = "gvFees"
        Me.gvFees.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFees.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFees.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFees.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFees.OptionsBehavior.Editable = False
        Me.gvFees.OptionsCustomization.AllowGroup = False
        Me.gvFees.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvFees.OptionsSelection.UseIndicatorForSelection = False
        Me.gvFees.OptionsView.ColumnAutoWidth = False
        Me.gvFees.OptionsView.EnableAppearanceOddRow = True
        Me.gvFees.OptionsView.ShowDetailButtons = False
        Me.gvFees.OptionsView.ShowGroupPanel = False
        Me.gvFees.OptionsView.ShowIndicator = False
        Me.gvFees.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFees.RowHeight = 22
        '
        'txtNextFine
        '
        Me.txtNextFine.AcceptsReturn = False
        Me.txtNextFine.AutoCompleteCustomSource = Nothing
        Me.txtNextFine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNextFine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNextFine.EditValue = "0.00"
        Me.txtNextFine.Location = New System.Drawing.Point(183, 35)
        Me.txtNextFine.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNextFine.Name = "txtNextFine"
        Me.txtNextFine.PasswordChar = ""
        Me.txtNextFine.Properties.ReadOnly = True
        Me.txtNextFine.ShortCutsEnabled = False
        Me.txtNextFine.Size = New System.Drawing.Size(62, 20)
        Me.txtNextFine.TabIndex = 36
        Me.txtNextFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotalFine
        '
        Me.txtTotalFine.AcceptsReturn = False
        Me.txtTotalFine.AutoCompleteCustomSource = Nothing
        Me.txtTotalFine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTotalFine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTotalFine.EditValue = "0.00"
        Me.txtTotalFine.Location = New System.Drawing.Point(183, 8)
        Me.txtTotalFine.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTotalFine.Name = "txtTotalFine"
        Me.txtTotalFine.PasswordChar = ""
        Me.txtTotalFine.Properties.ReadOnly = True
        Me.txtTotalFine.ShortCutsEnabled = False
        Me.txtTotalFine.Size = New System.Drawing.Size(62, 20)
        Me.txtTotalFine.TabIndex = 34
        Me.txtTotalFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Appearance.Options.UseBackColor = True
        Me.Label36.Location = New System.Drawing.Point(8, 11)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(148, 13)
        Me.Label36.TabIndex = 33
        Me.Label36.Text = "Total Assessed Fees (to date):"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Appearance.Options.UseBackColor = True
        Me.Label34.Location = New System.Drawing.Point(170, 38)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(6, 13)
        Me.Label34.TabIndex = 37
        Me.Label34.Text = "$"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Appearance.Options.UseBackColor = True
        Me.Label33.Location = New System.Drawing.Point(170, 11)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(6, 13)
        Me.Label33.TabIndex = 38
        Me.Label33.Text = "$"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgNotes
        '
        Me.pgNotes.Controls.Add(Me.pnlNotesMain)
        Me.pgNotes.Location = New System.Drawing.Point(163, 0)
        Me.pgNotes.Name = "pgNotes"
        Me.pgNotes.Size = New System.Drawing.Size(575, 362)
        Me.pgNotes.TabIndex = 0
        '
        'pnlNotesMain
        '
        Me.pnlNotesMain.Controls.Add(Me.StandaloneBarDockControl1)
        Me.pnlNotesMain.Controls.Add(Me.dgNotes)
        Me.pnlNotesMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotesMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlNotesMain.Name = "pnlNotesMain"
        Me.pnlNotesMain.Size = New System.Drawing.Size(575, 362)
        Me.pnlNotesMain.TabIndex = 90
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(2, 327)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(571, 33)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'dgNotes
        '
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgNotes.Location = New System.Drawing.Point(2, 2)
        Me.dgNotes.MainView = Me.gvNotes
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.Size = New System.Drawing.Size(571, 327)
        Me.dgNotes.TabIndex = 88
        Me.dgNotes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvNotes})
        '
        'gvNotes
        '
        Me.gvNotes.ActiveFilterEnabled = False
        Me.gvNotes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvNotes.GridControl = Me.dgNotes
        Me.gvNotes.Name = "gvNotes"
        Me.gvNotes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.OptionsBehavior.Editable = False
        Me.gvNotes.OptionsCustomization.AllowGroup = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvNotes.OptionsSelection.UseIndicatorForSelection = False
        Me.gvNotes.OptionsView.ColumnAutoWidth = False
        Me.gvNotes.OptionsView.EnableAppearanceOddRow = True
        Me.gvNotes.OptionsView.ShowDetailButtons = False
        Me.gvNotes.OptionsView.ShowGroupPanel = False
        Me.gvNotes.OptionsView.ShowIndicator = False
        Me.gvNotes.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.RowHeight = 22
        '
        'pgCharges
        '
        Me.pgCharges.Controls.Add(Me.Panel8)
        Me.pgCharges.Location = New System.Drawing.Point(163, 0)
        Me.pgCharges.Name = "pgCharges"
        Me.pgCharges.Size = New System.Drawing.Size(575, 362)
        Me.pgCharges.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.dgCharges)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(575, 362)
        Me.Panel8.TabIndex = 55
        '
        'dgCharges
        '
        Me.dgCharges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCharges.Location = New System.Drawing.Point(2, 2)
        Me.dgCharges.MainView = Me.gvCharges
        Me.dgCharges.Name = "dgCharges"
        Me.dgCharges.Size = New System.Drawing.Size(571, 358)
        Me.dgCharges.TabIndex = 53
        Me.dgCharges.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCharges})
        '
        'gvCharges
        '
        Me.gvCharges.ActiveFilterEnabled = False
        Me.gvCharges.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvCharges.GridControl = Me.dgCharges
        Me.gvCharges.Name = "gvCharges"
        Me.gvCharges.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCharges.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCharges.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCharges.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCharges.OptionsBehavior.Editable = False
        Me.gvCharges.OptionsCustomization.AllowGroup = False
        Me.gvCharges.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvCharges.OptionsSelection.UseIndicatorForSelection = False
        Me.gvCharges.OptionsView.ColumnAutoWidth = False
        Me.gvCharges.OptionsView.EnableAppearanceOddRow = True
        Me.gvCharges.OptionsView.ShowDetailButtons = False
        Me.gvCharges.OptionsView.ShowGroupPanel = False
        Me.gvCharges.OptionsView.ShowIndicator = False
        Me.gvCharges.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCharges.RowHeight = 22
        '
        'pgDocuments
        '
        Me.pgDocuments.Controls.Add(Me.pnlDocsMain)
        Me.pgDocuments.Location = New System.Drawing.Point(163, 0)
        Me.pgDocuments.Name = "pgDocuments"
        Me.pgDocuments.Size = New System.Drawing.Size(575, 362)
        Me.pgDocuments.TabIndex = 0
        '
        'pnlDocsMain
        '
        Me.pnlDocsMain.Controls.Add(Me.dgDocuments)
        Me.pnlDocsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDocsMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlDocsMain.Name = "pnlDocsMain"
        Me.pnlDocsMain.Size = New System.Drawing.Size(575, 362)
        Me.pnlDocsMain.TabIndex = 64
        '
        'dgDocuments
        '
        Me.dgDocuments.ContextMenuStrip = Me.cmDocs
        Me.dgDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDocuments.Location = New System.Drawing.Point(2, 2)
        Me.dgDocuments.MainView = Me.gvDocuments
        Me.dgDocuments.Name = "dgDocuments"
        Me.dgDocuments.Size = New System.Drawing.Size(571, 358)
        Me.dgDocuments.TabIndex = 63
        Me.dgDocuments.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDocuments})
        '
        'cmDocs
        '
        Me.cmDocs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmDocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniViewDoc})
        Me.cmDocs.Name = "cmnuLetters"
        Me.cmDocs.Size = New System.Drawing.Size(100, 26)
        '
        'mniViewDoc
        '
        Me.mniViewDoc.Name = "mniViewDoc"
        Me.mniViewDoc.Size = New System.Drawing.Size(99, 22)
        Me.mniViewDoc.Text = "View"
        '
        'gvDocuments
        '
        Me.gvDocuments.ActiveFilterEnabled = False
        Me.gvDocuments.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvDocuments.GridControl = Me.dgDocuments
        Me.gvDocuments.Name = "gvDocuments"
        Me.gvDocuments.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocuments.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocuments.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocuments.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocuments.OptionsBehavior.Editable = False
        Me.gvDocuments.OptionsCustomization.AllowGroup = False
        Me.gvDocuments.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDocuments.OptionsSelection.UseIndicatorForSelection = False
        Me.gvDocuments.OptionsView.ColumnAutoWidth = False
        Me.gvDocuments.OptionsView.EnableAppearanceOddRow = True
        Me.gvDocuments.OptionsView.ShowDetailButtons = False
        Me.gvDocuments.OptionsView.ShowGroupPanel = False
        Me.gvDocuments.OptionsView.ShowIndicator = False
        Me.gvDocuments.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDocuments.RowHeight = 22
        '
        'BackstageViewTabItem2
        '
        Me.BackstageViewTabItem2.Caption = "Actions/Notifications"
        Me.BackstageViewTabItem2.ContentControl = Me.pgActions
        Me.BackstageViewTabItem2.Name = "BackstageViewTabItem2"
        Me.BackstageViewTabItem2.Selected = True
        '
        'BackstageViewTabItem1
        '
        Me.BackstageViewTabItem1.Caption = "Delinquency Info"
        Me.BackstageViewTabItem1.ContentControl = Me.pgInfo
        Me.BackstageViewTabItem1.Name = "BackstageViewTabItem1"
        '
        'BackstageViewTabItem3
        '
        Me.BackstageViewTabItem3.Caption = "Fees"
        Me.BackstageViewTabItem3.ContentControl = Me.pgFees
        Me.BackstageViewTabItem3.Name = "BackstageViewTabItem3"
        '
        'BackstageViewTabItem4
        '
        Me.BackstageViewTabItem4.Caption = "Notes"
        Me.BackstageViewTabItem4.ContentControl = Me.pgNotes
        Me.BackstageViewTabItem4.Name = "BackstageViewTabItem4"
        '
        'BackstageViewTabItem5
        '
        Me.BackstageViewTabItem5.Caption = "Charges"
        Me.BackstageViewTabItem5.ContentControl = Me.pgCharges
        Me.BackstageViewTabItem5.Name = "BackstageViewTabItem5"
        '
        'BackstageViewTabItem6
        '
        Me.BackstageViewTabItem6.Caption = "Documents"
        Me.BackstageViewTabItem6.ContentControl = Me.pgDocuments
        Me.BackstageViewTabItem6.Name = "BackstageViewTabItem6"
        '
        'RadPanel1
        '
        Me.RadPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadPanel1.Appearance.Options.UseBackColor = True
        Me.RadPanel1.Controls.Add(Me.Label4)
        Me.RadPanel1.Controls.Add(Me.lblAddress)
        Me.RadPanel1.Controls.Add(Me.chkOwner)
        Me.RadPanel1.Controls.Add(Me.Label1)
        Me.RadPanel1.Controls.Add(Me.Label8)
        Me.RadPanel1.Controls.Add(Me.chkOccupant)
        Me.RadPanel1.Controls.Add(Me.lblRecipient)
        Me.RadPanel1.Controls.Add(Me.lblHCommunity)
        Me.RadPanel1.Controls.Add(Me.lblHUnitNumber)
        Me.RadPanel1.Controls.Add(Me.lblClient)
        Me.RadPanel1.Controls.Add(Me.lblGroup)
        Me.RadPanel1.Controls.Add(Me.lblLotNumber)
        Me.RadPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadPanel1.Location = New System.Drawing.Point(0, 0)
        Me.RadPanel1.Name = "RadPanel1"
        Me.RadPanel1.Size = New System.Drawing.Size(737, 97)
        Me.RadPanel1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Unit Address:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddress
        '
        Me.lblAddress.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Appearance.Options.UseFont = True
        Me.lblAddress.Location = New System.Drawing.Point(133, 75)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(99, 13)
        Me.lblAddress.TabIndex = 48
        Me.lblAddress.Text = "1234 W. Main St."
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOwner
        '
        Me.chkOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOwner.AutoCheck = False
        Me.chkOwner.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwner.Enabled = False
        Me.chkOwner.Location = New System.Drawing.Point(648, 57)
        Me.chkOwner.Name = "chkOwner"
        Me.chkOwner.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOwner.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwner.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOwner.Properties.AutoHeight = False
        Me.chkOwner.Properties.Caption = "Owner"
        Me.chkOwner.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwner.Size = New System.Drawing.Size(61, 19)
        Me.chkOwner.TabIndex = 37
        Me.chkOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwner.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Primary Recipient:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Client/Association:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOccupant
        '
        Me.chkOccupant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOccupant.AutoCheck = False
        Me.chkOccupant.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOccupant.Enabled = False
        Me.chkOccupant.Location = New System.Drawing.Point(648, 74)
        Me.chkOccupant.Name = "chkOccupant"
        Me.chkOccupant.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOccupant.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOccupant.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOccupant.Properties.AutoHeight = False
        Me.chkOccupant.Properties.Caption = "Occupant"
        Me.chkOccupant.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOccupant.Size = New System.Drawing.Size(76, 19)
        Me.chkOccupant.TabIndex = 38
        Me.chkOccupant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOccupant.UseVisualStyleBackColor = False
        '
        'lblRecipient
        '
        Me.lblRecipient.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecipient.Appearance.Options.UseFont = True
        Me.lblRecipient.Location = New System.Drawing.Point(133, 58)
        Me.lblRecipient.Name = "lblRecipient"
        Me.lblRecipient.Size = New System.Drawing.Size(166, 13)
        Me.lblRecipient.TabIndex = 36
        Me.lblRecipient.Text = "Mr. and Mrs. John Q. Sample"
        Me.lblRecipient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHCommunity
        '
        Me.lblHCommunity.Location = New System.Drawing.Point(6, 22)
        Me.lblHCommunity.Name = "lblHCommunity"
        Me.lblHCommunity.Size = New System.Drawing.Size(104, 13)
        Me.lblHCommunity.TabIndex = 39
        Me.lblHCommunity.Text = "Group/Neighborhood:"
        Me.lblHCommunity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHUnitNumber
        '
        Me.lblHUnitNumber.Location = New System.Drawing.Point(6, 41)
        Me.lblHUnitNumber.Name = "lblHUnitNumber"
        Me.lblHUnitNumber.Size = New System.Drawing.Size(59, 13)
        Me.lblHUnitNumber.TabIndex = 40
        Me.lblHUnitNumber.Text = "Lot Number:"
        Me.lblHUnitNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClient
        '
        Me.lblClient.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Appearance.Options.UseFont = True
        Me.lblClient.Location = New System.Drawing.Point(133, 5)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(157, 13)
        Me.lblClient.TabIndex = 44
        Me.lblClient.Text = "Maple Hollow Association"
        Me.lblClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGroup
        '
        Me.lblGroup.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Appearance.Options.UseFont = True
        Me.lblGroup.Location = New System.Drawing.Point(133, 22)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(88, 13)
        Me.lblGroup.TabIndex = 41
        Me.lblGroup.Text = "Maple Hollow North"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLotNumber
        '
        Me.lblLotNumber.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLotNumber.Appearance.Options.UseFont = True
        Me.lblLotNumber.Location = New System.Drawing.Point(133, 41)
        Me.lblLotNumber.Name = "lblLotNumber"
        Me.lblLotNumber.Size = New System.Drawing.Size(7, 13)
        Me.lblLotNumber.TabIndex = 42
        Me.lblLotNumber.Text = "1"
        Me.lblLotNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RadPanel2
        '
        Me.RadPanel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadPanel2.Appearance.Options.UseBackColor = True
        Me.RadPanel2.Controls.Add(Me.btnSave)
        Me.RadPanel2.Controls.Add(Me.btnClose)
        Me.RadPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RadPanel2.Location = New System.Drawing.Point(0, 460)
        Me.RadPanel2.Name = "RadPanel2"
        Me.RadPanel2.Size = New System.Drawing.Size(737, 38)
        Me.RadPanel2.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(573, 7)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Padding = New System.Windows.Forms.Padding(4)
        Me.btnSave.Size = New System.Drawing.Size(73, 27)
        Me.btnSave.TabIndex = 38
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(4, "RightArrowHS.png")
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
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(652, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Padding = New System.Windows.Forms.Padding(4)
        Me.btnClose.Size = New System.Drawing.Size(73, 27)
        Me.btnClose.TabIndex = 37
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        '
        'cmImage
        '
        Me.cmImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewPictureToolStripMenuItem, Me.SaveToFileToolStripMenuItem})
        Me.cmImage.Name = "cmImage"
        Me.cmImage.Size = New System.Drawing.Size(146, 48)
        '
        'ViewPictureToolStripMenuItem
        '
        Me.ViewPictureToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewPictureToolStripMenuItem.Name = "ViewPictureToolStripMenuItem"
        Me.ViewPictureToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.ViewPictureToolStripMenuItem.Text = "View Picture"
        '
        'SaveToFileToolStripMenuItem
        '
        Me.SaveToFileToolStripMenuItem.Name = "SaveToFileToolStripMenuItem"
        Me.SaveToFileToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.SaveToFileToolStripMenuItem.Text = "Save To File"
        '
        'imgTrafficLights
        '
        Me.imgTrafficLights.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgTrafficLights.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTrafficLights.TransparentColor = System.Drawing.Color.Transparent
        '
        'RadContextMenu1
        '
        Me.RadContextMenu1.Name = "RadContextMenu1"
        Me.RadContextMenu1.Size = New System.Drawing.Size(61, 4)
        '
        'pd
        '
        Me.pd.UseEXDialog = True
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiAdd, Me.bbiEdit, Me.bbiDelete, Me.bbiViewNote})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "toolbar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAdd, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewNote)})
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "toolbar"
        '
        'bbiAdd
        '
        Me.bbiAdd.Caption = "Add Note"
        Me.bbiAdd.Id = 0
        Me.bbiAdd.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiAdd.Name = "bbiAdd"
        '
        'bbiEdit
        '
        Me.bbiEdit.Caption = "Edit Note"
        Me.bbiEdit.Id = 1
        Me.bbiEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEdit.Name = "bbiEdit"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete Note"
        Me.bbiDelete.Id = 2
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'bbiViewNote
        '
        Me.bbiViewNote.Caption = "View Note"
        Me.bbiViewNote.Id = 3
        Me.bbiViewNote.ImageOptions.ImageUri.Uri = "Preview"
        Me.bbiViewNote.Name = "bbiViewNote"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(737, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 498)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(737, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 498)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(737, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 498)
        '
        'FrmGroupedDelinquency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 498)
        Me.Controls.Add(Me.RadPanel2)
        Me.Controls.Add(Me.RadPanel1)
        Me.Controls.Add(Me.pvDelinquency)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmGroupedDelinquency"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquent Items"
        CType(Me.pvDelinquency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pvDelinquency.ResumeLayout(False)
        Me.pgActions.ResumeLayout(False)
        CType(Me.pnlActionsMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActionsMain.ResumeLayout(False)
        Me.pnlActionsMain.PerformLayout()
        CType(Me.Panel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLetters.ResumeLayout(False)
        CType(Me.gvLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActionNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgInfo.ResumeLayout(False)
        CType(Me.pnlInfoMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInfoMain.ResumeLayout(False)
        Me.pnlInfoMain.PerformLayout()
        CType(Me.btnCloseDelinquencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbManualReasons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbManualReasons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualONly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualONly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSendStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgFees.ResumeLayout(False)
        CType(Me.pnlFeesMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFeesMain.ResumeLayout(False)
        Me.pnlFeesMain.PerformLayout()
        CType(Me.dgFines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNextFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgNotes.ResumeLayout(False)
        CType(Me.pnlNotesMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotesMain.ResumeLayout(False)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgCharges.ResumeLayout(False)
        CType(Me.Panel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        CType(Me.dgCharges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCharges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgDocuments.ResumeLayout(False)
        CType(Me.pnlDocsMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocsMain.ResumeLayout(False)
        CType(Me.dgDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmDocs.ResumeLayout(False)
        CType(Me.gvDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPanel1.ResumeLayout(False)
        Me.RadPanel1.PerformLayout()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPanel2.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmImage.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
