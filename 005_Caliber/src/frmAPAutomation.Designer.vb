Partial Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode3 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode4 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode5 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode6 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPAutomation))
        Dim SimpleDiagram1 As DevExpress.XtraCharts.SimpleDiagram = New DevExpress.XtraCharts.SimpleDiagram()
        Dim SimpleDiagram5 As DevExpress.XtraCharts.SimpleDiagram = New DevExpress.XtraCharts.SimpleDiagram()
        Dim series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim Series10 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim DoughnutSeriesLabel1 As DevExpress.XtraCharts.DoughnutSeriesLabel = New DevExpress.XtraCharts.DoughnutSeriesLabel()
        Dim DoughnutSeriesLabel2 As DevExpress.XtraCharts.DoughnutSeriesLabel = New DevExpress.XtraCharts.DoughnutSeriesLabel()
        Dim SeriesPoint1 As New DevExpress.XtraCharts.SeriesPoint("Processing", New Object() {CType(22.0R, Double)}, 0)
        Dim SeriesPoint2 As New DevExpress.XtraCharts.SeriesPoint("Error", New Object() {CType(33.0R, Double)}, 1)
        Dim SeriesPoint3 As New DevExpress.XtraCharts.SeriesPoint("Success", New Object() {CType(33.0R, Double)}, 2)
        Dim SeriesPoint4 As New DevExpress.XtraCharts.SeriesPoint("Warning", New Object() {CType(23.0R, Double)}, 3)
        Dim SeriesPoint5 As New DevExpress.XtraCharts.SeriesPoint("Processing", New Object() {CType(22.0R, Double)}, 0)
        Dim SeriesPoint6 As New DevExpress.XtraCharts.SeriesPoint("Error", New Object() {CType(33.0R, Double)}, 1)
        Dim SeriesPoint7 As New DevExpress.XtraCharts.SeriesPoint("Success", New Object() {CType(33.0R, Double)}, 2)
        Dim SeriesPoint8 As New DevExpress.XtraCharts.SeriesPoint("Warning", New Object() {CType(23.0R, Double)}, 3)
        Dim DoughnutSeriesView1 As DevExpress.XtraCharts.DoughnutSeriesView = New DevExpress.XtraCharts.DoughnutSeriesView(New Integer() {0})
        Dim DoughnutSeriesView2 As DevExpress.XtraCharts.DoughnutSeriesView = New DevExpress.XtraCharts.DoughnutSeriesView(New Integer() {0})
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle2 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Me.dataViewDetails_PaymentHistory_GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dataView_GridControl = New DevExpress.XtraGrid.GridControl()
        Me.dataViewDetails_Invoices_GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dataViewDetails_BatchHistory_GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dataViewMaster_GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.navView_NavBarControl = New DevExpress.XtraNavBar.NavBarControl()
        Me.navViewBatchesMenuItem_NavBarGroup = New DevExpress.XtraNavBar.NavBarGroup()
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.navViewStatus_ChartControl_Veltalix = New DevExpress.XtraCharts.ChartControl()
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix = New DevExpress.XtraNavBar.NavBarGroup()
        Me.navViewContainer_PanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.dataViewContainer_PanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.layoutView_LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.layoutViewRoot_ControlGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layoutViewLeftItem_LayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutViewRightItem_LayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutViewSplitter_SplitterItem = New DevExpress.XtraLayout.SplitterItem()
        Me.dateFilterTo_LabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.dateFilterFrom_LabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.dateFilterTo_DateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.dateFilter_Button = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dateFilterContainerBig_StackPanel = New DevExpress.Utils.Layout.StackPanel()
        Me.dateFilterContainerSmall_StackPanel = New DevExpress.Utils.Layout.StackPanel()
        Me.dateFilterFrom_DateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.layoutViewContainer_PanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.layoutViewContainer_PanelControl_Avid = New DevExpress.XtraEditors.PanelControl()
        Me.layoutView_LayoutControl_Avid = New DevExpress.XtraLayout.LayoutControl()
        Me.dataViewContainer_PanelControl_Avid = New DevExpress.XtraEditors.PanelControl()
        Me.dataView_GridControl_Avid = New DevExpress.XtraGrid.GridControl()
        Me.dataViewMaster_GridView_Avid = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dataViewDetails_PaymentHistory_GridView_Avid = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dataViewDetails_Invoices_GridView_Avid = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dataViewDetails_ChildPayments_GridView_Avid = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.navViewContainer_PanelControl_Avid = New DevExpress.XtraEditors.PanelControl()
        Me.navView_NavBarControl_Avid = New DevExpress.XtraNavBar.NavBarControl()
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.navViewStatus_ChartControl_Avid = New DevExpress.XtraCharts.ChartControl()
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.dateFilterContainerBig_StackPanel_Avid = New DevExpress.Utils.Layout.StackPanel()
        Me.dateFilterContainerSmall_StackPanel_Avid = New DevExpress.Utils.Layout.StackPanel()
        Me.dateFilterFrom_LabelControl_Avid = New DevExpress.XtraEditors.LabelControl()
        Me.dateFilterFrom_DateEdit_Avid = New DevExpress.XtraEditors.DateEdit()
        Me.dateFilterTo_LabelControl_Avid = New DevExpress.XtraEditors.LabelControl()
        Me.dateFilterTo_DateEdit_Avid = New DevExpress.XtraEditors.DateEdit()
        Me.dateFilter_Button_Avid = New DevExpress.XtraEditors.SimpleButton()
        Me.navViewBatchesMenuItem_NavBarGroup_Avid = New DevExpress.XtraNavBar.NavBarGroup()
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid = New DevExpress.XtraNavBar.NavBarGroup()
        Me.layoutViewRoot_ControlGroup_Avid = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layoutViewRightItem_LayoutControlItem_Avid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutViewLeftItem_LayoutControlItem_Avid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutViewSplitter_SplitterItem_Avid = New DevExpress.XtraLayout.SplitterItem()
        Me.tabControlMain = New System.Windows.Forms.TabControl()
        Me.tabVeltalix = New System.Windows.Forms.TabPage()
        Me.tabAvid = New System.Windows.Forms.TabPage()
        Me.loading_ProgressPanel = New DevExpress.XtraWaitForm.ProgressPanel()
        CType(Me.dataViewDetails_PaymentHistory_GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataView_GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataViewDetails_Invoices_GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataViewDetails_BatchHistory_GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataViewMaster_GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.navView_NavBarControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navView_NavBarControl.SuspendLayout()
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.SuspendLayout()
        Me.tabControlMain.SuspendLayout()
        Me.tabVeltalix.SuspendLayout()
        CType(Me.navViewStatus_ChartControl_Veltalix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SimpleDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DoughnutSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DoughnutSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.navViewContainer_PanelControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navViewContainer_PanelControl.SuspendLayout()
        CType(Me.dataViewContainer_PanelControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dataViewContainer_PanelControl.SuspendLayout()
        CType(Me.layoutView_LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutView_LayoutControl.SuspendLayout()
        CType(Me.layoutViewRoot_ControlGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewLeftItem_LayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewRightItem_LayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewSplitter_SplitterItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterTo_DateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterTo_DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterContainerBig_StackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dateFilterContainerBig_StackPanel.SuspendLayout()
        CType(Me.dateFilterContainerSmall_StackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dateFilterContainerSmall_StackPanel.SuspendLayout()
        CType(Me.dateFilterFrom_DateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterFrom_DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewContainer_PanelControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutViewContainer_PanelControl.SuspendLayout()
        CType(Me.dataViewDetails_PaymentHistory_GridView_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataViewDetails_Invoices_GridView_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataViewDetails_ChildPayments_GridView_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataView_GridControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataViewMaster_GridView_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.navView_NavBarControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navView_NavBarControl_Avid.SuspendLayout()
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.SuspendLayout()
        Me.tabAvid.SuspendLayout()
        CType(Me.navViewStatus_ChartControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SimpleDiagram5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DoughnutSeriesLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DoughnutSeriesView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.navViewContainer_PanelControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navViewContainer_PanelControl_Avid.SuspendLayout()
        CType(Me.dataViewContainer_PanelControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dataViewContainer_PanelControl_Avid.SuspendLayout()
        CType(Me.layoutView_LayoutControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutView_LayoutControl_Avid.SuspendLayout()
        CType(Me.layoutViewRoot_ControlGroup_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewLeftItem_LayoutControlItem_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewRightItem_LayoutControlItem_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewSplitter_SplitterItem_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterContainerBig_StackPanel_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dateFilterContainerBig_StackPanel_Avid.SuspendLayout()
        CType(Me.dateFilterContainerSmall_StackPanel_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dateFilterContainerSmall_StackPanel_Avid.SuspendLayout()
        CType(Me.dateFilterFrom_DateEdit_Avid.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterFrom_DateEdit_Avid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterTo_DateEdit_Avid.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateFilterTo_DateEdit_Avid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewContainer_PanelControl_Avid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutViewContainer_PanelControl_Avid.SuspendLayout()
        Me.SuspendLayout()
        '
        'dataViewDetails_PaymentHistory_GridView
        '
        Me.dataViewDetails_PaymentHistory_GridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewDetails_PaymentHistory_GridView.DetailVerticalIndent = 10
        Me.dataViewDetails_PaymentHistory_GridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewDetails_PaymentHistory_GridView.GridControl = Me.dataView_GridControl
        Me.dataViewDetails_PaymentHistory_GridView.LevelIndent = 10
        Me.dataViewDetails_PaymentHistory_GridView.Name = "dataViewDetails_PaymentHistory_GridView"
        Me.dataViewDetails_PaymentHistory_GridView.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewDetails_PaymentHistory_GridView.OptionsBehavior.Editable = False
        Me.dataViewDetails_PaymentHistory_GridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewDetails_PaymentHistory_GridView.OptionsDetail.AllowZoomDetail = False
        Me.dataViewDetails_PaymentHistory_GridView.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewDetails_PaymentHistory_GridView.OptionsDetail.SmartDetailHeight = True
        Me.dataViewDetails_PaymentHistory_GridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewDetails_PaymentHistory_GridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewDetails_PaymentHistory_GridView.OptionsView.ShowIndicator = False
        Me.dataViewDetails_PaymentHistory_GridView.PreviewIndent = 10
        Me.dataViewDetails_PaymentHistory_GridView.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'dataView_GridControl
        '
        Me.dataView_GridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataView_GridControl.EmbeddedNavigator.Buttons.CancelEdit.Enabled = False
        Me.dataView_GridControl.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(0)
        GridLevelNode1.LevelTemplate = Me.dataViewDetails_PaymentHistory_GridView
        GridLevelNode1.RelationName = "PaymentHistoryDetails"
        GridLevelNode3.LevelTemplate = Me.dataViewDetails_Invoices_GridView
        GridLevelNode3.RelationName = "Invoices"
        GridLevelNode4.LevelTemplate = Me.dataViewDetails_BatchHistory_GridView
        GridLevelNode4.RelationName = "BatchHistoryDetails"
        Me.dataView_GridControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode3, GridLevelNode4})
        Me.dataView_GridControl.Location = New System.Drawing.Point(2, 2)
        Me.dataView_GridControl.MainView = Me.dataViewMaster_GridView
        Me.dataView_GridControl.Margin = New System.Windows.Forms.Padding(0)
        Me.dataView_GridControl.Name = "dataView_GridControl"
        Me.dataView_GridControl.Size = New System.Drawing.Size(911, 708)
        Me.dataView_GridControl.TabIndex = 0
        Me.dataView_GridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.dataViewDetails_Invoices_GridView, Me.dataViewDetails_BatchHistory_GridView, Me.dataViewMaster_GridView, Me.dataViewDetails_PaymentHistory_GridView})
        '
        'dataViewDetails_Invoices_GridView
        '
        Me.dataViewDetails_Invoices_GridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewDetails_Invoices_GridView.DetailVerticalIndent = 10
        Me.dataViewDetails_Invoices_GridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewDetails_Invoices_GridView.GridControl = Me.dataView_GridControl
        Me.dataViewDetails_Invoices_GridView.LevelIndent = 10
        Me.dataViewDetails_Invoices_GridView.Name = "dataViewDetails_Invoices_GridView"
        Me.dataViewDetails_Invoices_GridView.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewDetails_Invoices_GridView.OptionsBehavior.Editable = False
        Me.dataViewDetails_Invoices_GridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewDetails_Invoices_GridView.OptionsDetail.AllowZoomDetail = False
        Me.dataViewDetails_Invoices_GridView.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewDetails_Invoices_GridView.OptionsDetail.SmartDetailHeight = True
        Me.dataViewDetails_Invoices_GridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewDetails_Invoices_GridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewDetails_Invoices_GridView.OptionsView.ShowIndicator = False
        Me.dataViewDetails_Invoices_GridView.PreviewIndent = 10
        Me.dataViewDetails_Invoices_GridView.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'dataViewDetails_BatchHistory_GridView
        '
        Me.dataViewDetails_BatchHistory_GridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewDetails_BatchHistory_GridView.DetailVerticalIndent = 10
        Me.dataViewDetails_BatchHistory_GridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewDetails_BatchHistory_GridView.GridControl = Me.dataView_GridControl
        Me.dataViewDetails_BatchHistory_GridView.LevelIndent = 10
        Me.dataViewDetails_BatchHistory_GridView.Name = "dataViewDetails_BatchHistory_GridView"
        Me.dataViewDetails_BatchHistory_GridView.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewDetails_BatchHistory_GridView.OptionsBehavior.Editable = False
        Me.dataViewDetails_BatchHistory_GridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewDetails_BatchHistory_GridView.OptionsDetail.AllowZoomDetail = False
        Me.dataViewDetails_BatchHistory_GridView.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewDetails_BatchHistory_GridView.OptionsDetail.SmartDetailHeight = True
        Me.dataViewDetails_BatchHistory_GridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewDetails_BatchHistory_GridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewDetails_BatchHistory_GridView.OptionsView.ShowIndicator = False
        Me.dataViewDetails_BatchHistory_GridView.PreviewIndent = 10
        Me.dataViewDetails_BatchHistory_GridView.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'dataViewMaster_GridView
        '
        Me.dataViewMaster_GridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewMaster_GridView.DetailVerticalIndent = 10
        Me.dataViewMaster_GridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewMaster_GridView.GridControl = Me.dataView_GridControl
        Me.dataViewMaster_GridView.LevelIndent = 10
        Me.dataViewMaster_GridView.Name = "dataViewMaster_GridView"
        Me.dataViewMaster_GridView.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewMaster_GridView.OptionsBehavior.Editable = False
        Me.dataViewMaster_GridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewMaster_GridView.OptionsDetail.AllowZoomDetail = False
        Me.dataViewMaster_GridView.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewMaster_GridView.OptionsDetail.SmartDetailExpandButtonMode = DevExpress.XtraGrid.Views.Grid.DetailExpandButtonMode.CheckAllDetails
        Me.dataViewMaster_GridView.OptionsDetail.SmartDetailHeight = True
        Me.dataViewMaster_GridView.OptionsPrint.AutoWidth = False
        Me.dataViewMaster_GridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewMaster_GridView.OptionsView.ColumnAutoWidth = False
        Me.dataViewMaster_GridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewMaster_GridView.OptionsView.ShowIndicator = False
        Me.dataViewMaster_GridView.PreviewIndent = 10
        Me.dataViewMaster_GridView.RowHeight = 32
        Me.dataViewMaster_GridView.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'navView_NavBarControl
        '
        Me.navView_NavBarControl.ActiveGroup = Me.navViewBatchesMenuItem_NavBarGroup
        Me.navView_NavBarControl.Appearance.Background.BorderColor = Global.System.Drawing.SystemColors.ActiveBorder
        Me.navView_NavBarControl.Appearance.Background.Options.UseBorderColor = True
        Me.navView_NavBarControl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.navView_NavBarControl.Controls.Add(Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix)
        Me.navView_NavBarControl.Controls.Add(Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix)
        Me.navView_NavBarControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.navView_NavBarControl.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.navViewBatchesMenuItem_NavBarGroup, Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix})
        Me.navView_NavBarControl.Location = New System.Drawing.Point(2, 2)
        Me.navView_NavBarControl.Margin = New System.Windows.Forms.Padding(0)
        Me.navView_NavBarControl.Name = "navView_NavBarControl"
        Me.navView_NavBarControl.OptionsNavPane.ExpandedWidth = 329
        Me.navView_NavBarControl.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.navView_NavBarControl.Size = New System.Drawing.Size(329, 708)
        Me.navView_NavBarControl.TabIndex = 0
        Me.navView_NavBarControl.Text = "navBarControl1"
        '
        'tabControlMain
        '
        Me.tabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControlMain.Location = New System.Drawing.Point(0, 2)
        Me.tabControlMain.Name = "tabControlMain"
        Me.tabControlMain.SelectedIndex = 0
        Me.tabControlMain.Size = New System.Drawing.Size(1276, 789)
        Me.tabControlMain.TabIndex = 3
        '
        'tabVeltalix
        '
        Me.tabVeltalix.BackColor = System.Drawing.Color.White
        Me.tabVeltalix.Controls.Add(Me.layoutViewContainer_PanelControl)
        Me.tabVeltalix.Controls.Add(Me.dateFilterContainerBig_StackPanel)
        Me.tabVeltalix.Location = New System.Drawing.Point(4, 22)
        Me.tabVeltalix.Name = "tabVeltalix"
        Me.tabVeltalix.Size = New System.Drawing.Size(1268, 743)
        Me.tabVeltalix.TabIndex = 4
        Me.tabVeltalix.Text = "Veltalix"
        '
        'tabAvid
        '
        Me.tabAvid.BackColor = System.Drawing.Color.White
        Me.tabAvid.Controls.Add(Me.layoutViewContainer_PanelControl_Avid)
        Me.tabAvid.Controls.Add(Me.dateFilterContainerBig_StackPanel_Avid)
        Me.tabAvid.Location = New System.Drawing.Point(4, 22)
        Me.tabAvid.Name = "tabAvid"
        Me.tabAvid.Size = New System.Drawing.Size(1268, 743)
        Me.tabAvid.TabIndex = 5
        Me.tabAvid.Text = "Avid"
        '
        'navViewBatchesMenuItem_NavBarGroup
        '
        Me.navViewBatchesMenuItem_NavBarGroup.Caption = "Batches"
        Me.navViewBatchesMenuItem_NavBarGroup.ControlContainer = Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix
        Me.navViewBatchesMenuItem_NavBarGroup.Expanded = True
        Me.navViewBatchesMenuItem_NavBarGroup.GroupClientHeight = 493
        Me.navViewBatchesMenuItem_NavBarGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.navViewBatchesMenuItem_NavBarGroup.ImageOptions.ImageUri.Uri = "business%20objects/bo_note"
        Me.navViewBatchesMenuItem_NavBarGroup.ImageOptions.SvgImage = CType(resources.GetObject("navViewBatchesMenuItem_NavBarGroup.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.navViewBatchesMenuItem_NavBarGroup.Name = "navViewBatchesMenuItem_NavBarGroup"
        '
        'navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix
        '
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Add(Me.navViewStatus_ChartControl_Veltalix)
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.Name = "navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix"
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.Size = New System.Drawing.Size(329, 531)
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.TabIndex = 0
        '
        'navViewStatus_ChartControl_Veltalix
        '
        Me.navViewStatus_ChartControl_Veltalix.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        SimpleDiagram1.LabelsResolveOverlappingMinIndent = 10
        Me.navViewStatus_ChartControl_Veltalix.Diagram = SimpleDiagram1
        Me.navViewStatus_ChartControl_Veltalix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.navViewStatus_ChartControl_Veltalix.Legend.AlignmentHorizontal = DevExpress.XtraCharts.LegendAlignmentHorizontal.Center
        Me.navViewStatus_ChartControl_Veltalix.Legend.AlignmentVertical = DevExpress.XtraCharts.LegendAlignmentVertical.BottomOutside
        Me.navViewStatus_ChartControl_Veltalix.Legend.LegendID = -1
        Me.navViewStatus_ChartControl_Veltalix.Location = New System.Drawing.Point(0, 0)
        Me.navViewStatus_ChartControl_Veltalix.Name = "navViewStatus_ChartControl_Veltalix"
        DoughnutSeriesLabel1.Position = DevExpress.XtraCharts.PieSeriesLabelPosition.TwoColumns
        DoughnutSeriesLabel1.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.[Default]
        DoughnutSeriesLabel1.TextPattern = "{A}: {VP:P1}"
        series1.Label = DoughnutSeriesLabel1
        series1.Name = "Series 1"
        series1.Points.AddRange(New DevExpress.XtraCharts.SeriesPoint() {SeriesPoint1, SeriesPoint2, SeriesPoint3, SeriesPoint4})
        DoughnutSeriesView1.ExplodeMode = DevExpress.XtraCharts.PieExplodeMode.UsePoints
        series1.View = DoughnutSeriesView1
        Me.navViewStatus_ChartControl_Veltalix.SeriesSerializable = New DevExpress.XtraCharts.Series() {series1}
        Me.navViewStatus_ChartControl_Veltalix.Size = New System.Drawing.Size(329, 531)
        Me.navViewStatus_ChartControl_Veltalix.TabIndex = 4
        ChartTitle1.DXFont = New DevExpress.Drawing.DXFont("Tahoma", 12.0!)
        ChartTitle1.TitleID = 0
        Me.navViewStatus_ChartControl_Veltalix.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
        '
        'navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix
        '
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix.Name = "navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix"
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix.Size = New System.Drawing.Size(0, 0)
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix.TabIndex = 0
        '
        'navViewPaymentsMenuItem_NavBarGroup_Veltalix
        '
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.Caption = "Payments"
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.ControlContainer = Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.ImageOptions.ImageUri.Uri = "spreadsheet/financial"
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.ImageOptions.SvgImage = CType(resources.GetObject("navViewPaymentsMenuItem_NavBarGroup_Veltalix.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.ImageOptions.SvgImageColorizationMode = DevExpress.Utils.SvgImageColorizationMode.CommonPalette
        Me.navViewPaymentsMenuItem_NavBarGroup_Veltalix.Name = "navViewPaymentsMenuItem_NavBarGroup_Veltalix"
        '
        'navViewContainer_PanelControl
        '
        Me.navViewContainer_PanelControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.navViewContainer_PanelControl.Controls.Add(Me.navView_NavBarControl)
        Me.navViewContainer_PanelControl.Location = New System.Drawing.Point(0, 0)
        Me.navViewContainer_PanelControl.Name = "navViewContainer_PanelControl"
        Me.navViewContainer_PanelControl.Size = New System.Drawing.Size(333, 732)
        Me.navViewContainer_PanelControl.TabIndex = 0
        '
        'dataViewContainer_PanelControl
        '
        Me.dataViewContainer_PanelControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dataViewContainer_PanelControl.Controls.Add(Me.dataView_GridControl)
        Me.dataViewContainer_PanelControl.Location = New System.Drawing.Point(343, 0)
        Me.dataViewContainer_PanelControl.Name = "dataViewContainer_PanelControl"
        Me.dataViewContainer_PanelControl.Size = New System.Drawing.Size(915, 712)
        Me.dataViewContainer_PanelControl.TabIndex = 0
        '
        'layoutView_LayoutControl
        '
        Me.layoutView_LayoutControl.Controls.Add(Me.dataViewContainer_PanelControl)
        Me.layoutView_LayoutControl.Controls.Add(Me.navViewContainer_PanelControl)
        Me.layoutView_LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutView_LayoutControl.Location = New System.Drawing.Point(10, 0)
        Me.layoutView_LayoutControl.Name = "layoutView_LayoutControl"
        Me.layoutView_LayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(-1123, 467, 997, 674)
        Me.layoutView_LayoutControl.Root = Me.layoutViewRoot_ControlGroup
        Me.layoutView_LayoutControl.Size = New System.Drawing.Size(1258, 712)
        Me.layoutView_LayoutControl.TabIndex = 0
        Me.layoutView_LayoutControl.TabStop = False
        Me.layoutView_LayoutControl.Text = "layoutContainerControl"
        '
        'layoutViewRoot_ControlGroup
        '
        Me.layoutViewRoot_ControlGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layoutViewRoot_ControlGroup.GroupBordersVisible = False
        Me.layoutViewRoot_ControlGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutViewLeftItem_LayoutControlItem, Me.layoutViewRightItem_LayoutControlItem, Me.layoutViewSplitter_SplitterItem})
        Me.layoutViewRoot_ControlGroup.Name = "layoutViewRoot_ControlGroup"
        Me.layoutViewRoot_ControlGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.layoutViewRoot_ControlGroup.Size = New System.Drawing.Size(1258, 712)
        Me.layoutViewRoot_ControlGroup.TextVisible = False
        '
        'layoutViewLeftItem_LayoutControlItem
        '
        Me.layoutViewLeftItem_LayoutControlItem.Control = Me.navViewContainer_PanelControl
        Me.layoutViewLeftItem_LayoutControlItem.Location = New System.Drawing.Point(0, 0)
        Me.layoutViewLeftItem_LayoutControlItem.Name = "layoutViewLeftItem_LayoutControlItem"
        Me.layoutViewLeftItem_LayoutControlItem.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.layoutViewLeftItem_LayoutControlItem.Size = New System.Drawing.Size(333, 712)
        Me.layoutViewLeftItem_LayoutControlItem.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutViewLeftItem_LayoutControlItem.TextVisible = False
        '
        'layoutViewRightItem_LayoutControlItem
        '
        Me.layoutViewRightItem_LayoutControlItem.Control = Me.dataViewContainer_PanelControl
        Me.layoutViewRightItem_LayoutControlItem.Location = New System.Drawing.Point(343, 0)
        Me.layoutViewRightItem_LayoutControlItem.Name = "layoutViewRightItem_LayoutControlItem"
        Me.layoutViewRightItem_LayoutControlItem.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.layoutViewRightItem_LayoutControlItem.Size = New System.Drawing.Size(915, 712)
        Me.layoutViewRightItem_LayoutControlItem.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutViewRightItem_LayoutControlItem.TextVisible = False
        '
        'layoutViewSplitter_SplitterItem
        '
        Me.layoutViewSplitter_SplitterItem.AllowHotTrack = True
        Me.layoutViewSplitter_SplitterItem.Location = New System.Drawing.Point(333, 0)
        Me.layoutViewSplitter_SplitterItem.Name = "layoutViewSplitter_SplitterItem"
        Me.layoutViewSplitter_SplitterItem.Size = New System.Drawing.Size(10, 712)
        '
        'dateFilterTo_LabelControl
        '
        Me.dateFilterTo_LabelControl.Location = New System.Drawing.Point(156, 10)
        Me.dateFilterTo_LabelControl.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.dateFilterTo_LabelControl.Name = "dateFilterTo_LabelControl"
        Me.dateFilterTo_LabelControl.Size = New System.Drawing.Size(16, 13)
        Me.dateFilterTo_LabelControl.TabIndex = 0
        Me.dateFilterTo_LabelControl.Text = "To:"
        '
        'dateFilterFrom_LabelControl
        '
        Me.dateFilterFrom_LabelControl.Location = New System.Drawing.Point(9, 10)
        Me.dateFilterFrom_LabelControl.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.dateFilterFrom_LabelControl.Name = "dateFilterFrom_LabelControl"
        Me.dateFilterFrom_LabelControl.Size = New System.Drawing.Size(28, 13)
        Me.dateFilterFrom_LabelControl.TabIndex = 0
        Me.dateFilterFrom_LabelControl.Text = "From:"
        '
        'dateFilterTo_DateEdit
        '
        Me.dateFilterTo_DateEdit.EditValue = Nothing
        Me.dateFilterTo_DateEdit.Location = New System.Drawing.Point(178, 5)
        Me.dateFilterTo_DateEdit.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.dateFilterTo_DateEdit.Name = "dateFilterTo_DateEdit"
        Me.dateFilterTo_DateEdit.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterTo_DateEdit.Properties.AutoHeight = False
        Me.dateFilterTo_DateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterTo_DateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterTo_DateEdit.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Fluent
        Me.dateFilterTo_DateEdit.Properties.MaskSettings.Set("mask", "d")
        Me.dateFilterTo_DateEdit.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterTo_DateEdit.Size = New System.Drawing.Size(100, 24)
        Me.dateFilterTo_DateEdit.TabIndex = 3
        Me.dateFilterTo_DateEdit.UpdateSelectionWhenNavigating = True
        '
        'dateFilter_Button
        '
        Me.dateFilter_Button.AutoSize = True
        Me.dateFilter_Button.AutoWidthInLayoutControl = True
        Me.dateFilter_Button.Location = New System.Drawing.Point(291, 6)
        Me.dateFilter_Button.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.dateFilter_Button.Name = "dateFilter_Button"
        Me.dateFilter_Button.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.dateFilter_Button.Size = New System.Drawing.Size(87, 22)
        Me.dateFilter_Button.TabIndex = 4
        Me.dateFilter_Button.Text = "Load Batches"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ImageOptions.ImageIndex = 0
        Me.btnPrint.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrint.Location = New System.Drawing.Point(1193, 34)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(70, 27)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = " Print"
        Me.btnPrint.ToolTip = "Print Report"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "PrintHS.bmp")
        '
        'dateFilterContainerBig_StackPanel
        '
        Me.dateFilterContainerBig_StackPanel.AutoSize = True
        Me.dateFilterContainerBig_StackPanel.Controls.Add(Me.dateFilterContainerSmall_StackPanel)
        Me.dateFilterContainerBig_StackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.dateFilterContainerBig_StackPanel.Location = New System.Drawing.Point(0, 0)
        Me.dateFilterContainerBig_StackPanel.Name = "dateFilterContainerBig_StackPanel"
        Me.dateFilterContainerBig_StackPanel.Padding = New System.Windows.Forms.Padding(6)
        Me.dateFilterContainerBig_StackPanel.Size = New System.Drawing.Size(1278, 52)
        Me.dateFilterContainerBig_StackPanel.TabIndex = 0
        '
        'dateFilterContainerSmall_StackPanel
        '
        Me.dateFilterContainerSmall_StackPanel.AutoSize = True
        Me.dateFilterContainerSmall_StackPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.dateFilterContainerSmall_StackPanel.Controls.Add(Me.dateFilterFrom_LabelControl)
        Me.dateFilterContainerSmall_StackPanel.Controls.Add(Me.dateFilterFrom_DateEdit)
        Me.dateFilterContainerSmall_StackPanel.Controls.Add(Me.dateFilterTo_LabelControl)
        Me.dateFilterContainerSmall_StackPanel.Controls.Add(Me.dateFilterTo_DateEdit)
        Me.dateFilterContainerSmall_StackPanel.Controls.Add(Me.dateFilter_Button)
        Me.dateFilterContainerSmall_StackPanel.Location = New System.Drawing.Point(9, 9)
        Me.dateFilterContainerSmall_StackPanel.Name = "dateFilterContainerSmall_StackPanel"
        Me.dateFilterContainerSmall_StackPanel.Size = New System.Drawing.Size(389, 34)
        Me.dateFilterContainerSmall_StackPanel.TabIndex = 0
        '
        'dateFilterFrom_DateEdit
        '
        Me.dateFilterFrom_DateEdit.EditValue = Nothing
        Me.dateFilterFrom_DateEdit.Location = New System.Drawing.Point(43, 5)
        Me.dateFilterFrom_DateEdit.Name = "dateFilterFrom_DateEdit"
        Me.dateFilterFrom_DateEdit.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterFrom_DateEdit.Properties.AutoHeight = False
        Me.dateFilterFrom_DateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterFrom_DateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterFrom_DateEdit.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Fluent
        Me.dateFilterFrom_DateEdit.Properties.MaskSettings.Set("mask", "d")
        Me.dateFilterFrom_DateEdit.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterFrom_DateEdit.Size = New System.Drawing.Size(100, 24)
        Me.dateFilterFrom_DateEdit.TabIndex = 2
        Me.dateFilterFrom_DateEdit.UpdateSelectionWhenNavigating = True
        '
        'layoutViewContainer_PanelControl
        '
        Me.layoutViewContainer_PanelControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.layoutViewContainer_PanelControl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.layoutViewContainer_PanelControl.Controls.Add(Me.layoutView_LayoutControl)
        Me.layoutViewContainer_PanelControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.layoutViewContainer_PanelControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutViewContainer_PanelControl.Location = New System.Drawing.Point(0, 52)
        Me.layoutViewContainer_PanelControl.Name = "layoutViewContainer_PanelControl"
        Me.layoutViewContainer_PanelControl.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.layoutViewContainer_PanelControl.Size = New System.Drawing.Size(1278, 722)
        Me.layoutViewContainer_PanelControl.TabIndex = 0
        '
        'layoutViewContainer_PanelControl_Avid
        '
        Me.layoutViewContainer_PanelControl_Avid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.layoutViewContainer_PanelControl_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.layoutViewContainer_PanelControl_Avid.Controls.Add(Me.layoutView_LayoutControl_Avid)
        Me.layoutViewContainer_PanelControl_Avid.Cursor = System.Windows.Forms.Cursors.Default
        Me.layoutViewContainer_PanelControl_Avid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutViewContainer_PanelControl_Avid.Location = New System.Drawing.Point(0, 52)
        Me.layoutViewContainer_PanelControl_Avid.Name = "layoutViewContainer_PanelControl_Avid"
        Me.layoutViewContainer_PanelControl_Avid.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.layoutViewContainer_PanelControl_Avid.Size = New System.Drawing.Size(1278, 722)
        Me.layoutViewContainer_PanelControl_Avid.TabIndex = 0
        '
        'layoutView_LayoutControl_Avid
        '
        Me.layoutView_LayoutControl_Avid.Controls.Add(Me.dataViewContainer_PanelControl_Avid)
        Me.layoutView_LayoutControl_Avid.Controls.Add(Me.navViewContainer_PanelControl_Avid)
        Me.layoutView_LayoutControl_Avid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutView_LayoutControl_Avid.Location = New System.Drawing.Point(10, 0)
        Me.layoutView_LayoutControl_Avid.Name = "layoutView_LayoutControl_Avid"
        Me.layoutView_LayoutControl_Avid.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(-1123, 467, 997, 674)
        Me.layoutView_LayoutControl_Avid.Root = Me.layoutViewRoot_ControlGroup_Avid
        Me.layoutView_LayoutControl_Avid.Size = New System.Drawing.Size(1258, 712)
        Me.layoutView_LayoutControl_Avid.TabIndex = 0
        Me.layoutView_LayoutControl_Avid.TabStop = False
        Me.layoutView_LayoutControl_Avid.Text = "layoutContainerControl_Avid"
        '
        'dataViewContainer_PanelControl_Avid
        '
        Me.dataViewContainer_PanelControl_Avid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dataViewContainer_PanelControl_Avid.Controls.Add(Me.dataView_GridControl_Avid)
        Me.dataViewContainer_PanelControl_Avid.Location = New System.Drawing.Point(343, 0)
        Me.dataViewContainer_PanelControl_Avid.Name = "dataViewContainer_PanelControl_Avid"
        Me.dataViewContainer_PanelControl_Avid.Size = New System.Drawing.Size(915, 712)
        Me.dataViewContainer_PanelControl_Avid.TabIndex = 0
        '
        'dataView_GridControl_Avid
        '
        Me.dataView_GridControl_Avid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataView_GridControl_Avid.EmbeddedNavigator.Buttons.CancelEdit.Enabled = False
        Me.dataView_GridControl_Avid.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(0)
        GridLevelNode2.LevelTemplate = Me.dataViewDetails_PaymentHistory_GridView_Avid
        GridLevelNode2.RelationName = "PaymentHistoryDetails"
        GridLevelNode5.LevelTemplate = Me.dataViewDetails_Invoices_GridView_Avid
        GridLevelNode5.RelationName = "Invoices"
        GridLevelNode6.LevelTemplate = Me.dataViewDetails_ChildPayments_GridView_Avid
        GridLevelNode6.RelationName = "ChildPayments"
        Me.dataView_GridControl_Avid.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode2, GridLevelNode5, GridLevelNode6})
        Me.dataView_GridControl_Avid.Location = New System.Drawing.Point(2, 2)
        Me.dataView_GridControl_Avid.MainView = Me.dataViewMaster_GridView_Avid
        Me.dataView_GridControl_Avid.Margin = New System.Windows.Forms.Padding(0)
        Me.dataView_GridControl_Avid.Name = "dataView_GridControl_Avid"
        Me.dataView_GridControl_Avid.Size = New System.Drawing.Size(911, 708)
        Me.dataView_GridControl_Avid.TabIndex = 0
        Me.dataView_GridControl_Avid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.dataViewDetails_Invoices_GridView_Avid, Me.dataViewDetails_ChildPayments_GridView_Avid, Me.dataViewMaster_GridView_Avid, Me.dataViewDetails_PaymentHistory_GridView_Avid})
        '
        'dataViewMaster_GridView_Avid
        '
        Me.dataViewMaster_GridView_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewMaster_GridView_Avid.DetailVerticalIndent = 10
        Me.dataViewMaster_GridView_Avid.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewMaster_GridView_Avid.GridControl = Me.dataView_GridControl_Avid
        Me.dataViewMaster_GridView_Avid.LevelIndent = 10
        Me.dataViewMaster_GridView_Avid.Name = "dataViewMaster_GridView_Avid"
        Me.dataViewMaster_GridView_Avid.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewMaster_GridView_Avid.OptionsBehavior.Editable = False
        Me.dataViewMaster_GridView_Avid.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewMaster_GridView_Avid.OptionsDetail.AllowZoomDetail = False
        Me.dataViewMaster_GridView_Avid.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewMaster_GridView_Avid.OptionsDetail.SmartDetailExpandButtonMode = DevExpress.XtraGrid.Views.Grid.DetailExpandButtonMode.CheckAllDetails
        Me.dataViewMaster_GridView_Avid.OptionsDetail.SmartDetailHeight = True
        Me.dataViewMaster_GridView_Avid.OptionsPrint.AutoWidth = False
        Me.dataViewMaster_GridView_Avid.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewMaster_GridView_Avid.OptionsView.ColumnAutoWidth = False
        Me.dataViewMaster_GridView_Avid.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewMaster_GridView_Avid.OptionsView.ShowIndicator = False
        Me.dataViewMaster_GridView_Avid.PreviewIndent = 10
        Me.dataViewMaster_GridView_Avid.RowHeight = 32
        Me.dataViewMaster_GridView_Avid.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'dataViewDetails_PaymentHistory_GridView_Avid
        '
        Me.dataViewDetails_PaymentHistory_GridView_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewDetails_PaymentHistory_GridView_Avid.DetailVerticalIndent = 10
        Me.dataViewDetails_PaymentHistory_GridView_Avid.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewDetails_PaymentHistory_GridView_Avid.GridControl = Me.dataView_GridControl_Avid
        Me.dataViewDetails_PaymentHistory_GridView_Avid.LevelIndent = 10
        Me.dataViewDetails_PaymentHistory_GridView_Avid.Name = "dataViewDetails_PaymentHistory_GridView_Avid"
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsBehavior.Editable = False
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsDetail.AllowZoomDetail = False
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsDetail.SmartDetailHeight = True
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewDetails_PaymentHistory_GridView_Avid.OptionsView.ShowIndicator = False
        Me.dataViewDetails_PaymentHistory_GridView_Avid.PreviewIndent = 10
        Me.dataViewDetails_PaymentHistory_GridView_Avid.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'dataViewDetails_Invoices_GridView_Avid
        '
        Me.dataViewDetails_Invoices_GridView_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewDetails_Invoices_GridView_Avid.DetailVerticalIndent = 10
        Me.dataViewDetails_Invoices_GridView_Avid.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewDetails_Invoices_GridView_Avid.GridControl = Me.dataView_GridControl_Avid
        Me.dataViewDetails_Invoices_GridView_Avid.LevelIndent = 10
        Me.dataViewDetails_Invoices_GridView_Avid.Name = "dataViewDetails_Invoices_GridView_Avid"
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsBehavior.Editable = False
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsDetail.AllowZoomDetail = False
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsDetail.SmartDetailHeight = True
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewDetails_Invoices_GridView_Avid.OptionsView.ShowIndicator = False
        Me.dataViewDetails_Invoices_GridView_Avid.PreviewIndent = 10
        Me.dataViewDetails_Invoices_GridView_Avid.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'dataViewDetails_ChildPayments_GridView_Avid
        '
        Me.dataViewDetails_ChildPayments_GridView_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dataViewDetails_ChildPayments_GridView_Avid.DetailVerticalIndent = 10
        Me.dataViewDetails_ChildPayments_GridView_Avid.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.dataViewDetails_ChildPayments_GridView_Avid.GridControl = Me.dataView_GridControl_Avid
        Me.dataViewDetails_ChildPayments_GridView_Avid.LevelIndent = 10
        Me.dataViewDetails_ChildPayments_GridView_Avid.Name = "dataViewDetails_ChildPayments_GridView_Avid"
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsBehavior.AutoSelectAllInEditor = False
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsBehavior.Editable = False
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsCustomization.AllowQuickHideColumns = False
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsDetail.AllowZoomDetail = False
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Inline
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsDetail.SmartDetailHeight = True
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.dataViewDetails_ChildPayments_GridView_Avid.OptionsView.ShowIndicator = False
        Me.dataViewDetails_ChildPayments_GridView_Avid.PreviewIndent = 10
        Me.dataViewDetails_ChildPayments_GridView_Avid.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'navViewContainer_PanelControl_Avid
        '
        Me.navViewContainer_PanelControl_Avid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.navViewContainer_PanelControl_Avid.Controls.Add(Me.navView_NavBarControl_Avid)
        Me.navViewContainer_PanelControl_Avid.Location = New System.Drawing.Point(0, 0)
        Me.navViewContainer_PanelControl_Avid.Name = "navViewContainer_PanelControl_Avid"
        Me.navViewContainer_PanelControl_Avid.Size = New System.Drawing.Size(333, 732)
        Me.navViewContainer_PanelControl_Avid.TabIndex = 0
        '
        'navView_NavBarControl_Avid
        '
        Me.navView_NavBarControl_Avid.ActiveGroup = Me.navViewBatchesMenuItem_NavBarGroup_Avid
        Me.navView_NavBarControl_Avid.Appearance.Background.BorderColor = Global.System.Drawing.SystemColors.ActiveBorder
        Me.navView_NavBarControl_Avid.Appearance.Background.Options.UseBorderColor = True
        Me.navView_NavBarControl_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.navView_NavBarControl_Avid.Controls.Add(Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid)
        Me.navView_NavBarControl_Avid.Controls.Add(Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid)
        Me.navView_NavBarControl_Avid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.navView_NavBarControl_Avid.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.navViewBatchesMenuItem_NavBarGroup_Avid, Me.navViewPaymentsMenuItem_NavBarGroup_Avid})
        Me.navView_NavBarControl_Avid.Location = New System.Drawing.Point(2, 2)
        Me.navView_NavBarControl_Avid.Margin = New System.Windows.Forms.Padding(0)
        Me.navView_NavBarControl_Avid.Name = "navView_NavBarControl_Avid"
        Me.navView_NavBarControl_Avid.OptionsNavPane.ExpandedWidth = 329
        Me.navView_NavBarControl_Avid.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.navView_NavBarControl_Avid.Size = New System.Drawing.Size(329, 708)
        Me.navView_NavBarControl_Avid.TabIndex = 0
        Me.navView_NavBarControl_Avid.Text = "navBarControl_Avid"
        '
        'navViewBatchesContentContainer_NavBarGroupControlContainer_Avid
        '
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.Controls.Add(Me.navViewStatus_ChartControl_Avid)
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.Name = "navViewBatchesContentContainer_NavBarGroupControlContainer_Avid"
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.Size = New System.Drawing.Size(329, 531)
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.TabIndex = 0
        '
        'navViewStatus_ChartControl_Avid
        '
        Me.navViewStatus_ChartControl_Avid.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        SimpleDiagram5.LabelsResolveOverlappingMinIndent = 10
        Me.navViewStatus_ChartControl_Avid.Diagram = SimpleDiagram5
        Me.navViewStatus_ChartControl_Avid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.navViewStatus_ChartControl_Avid.Legend.AlignmentHorizontal = DevExpress.XtraCharts.LegendAlignmentHorizontal.Center
        Me.navViewStatus_ChartControl_Avid.Legend.AlignmentVertical = DevExpress.XtraCharts.LegendAlignmentVertical.BottomOutside
        Me.navViewStatus_ChartControl_Avid.Legend.LegendID = -1
        Me.navViewStatus_ChartControl_Avid.Location = New System.Drawing.Point(0, 0)
        Me.navViewStatus_ChartControl_Avid.Name = "navViewStatus_ChartControl_Avid"
        DoughnutSeriesLabel2.Position = DevExpress.XtraCharts.PieSeriesLabelPosition.TwoColumns
        DoughnutSeriesLabel2.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.[Default]
        DoughnutSeriesLabel2.TextPattern = "{A}: {VP:P1}"
        Series10.Label = DoughnutSeriesLabel2
        Series10.Name = "Series 1 Avid"
        Series10.Points.AddRange(New DevExpress.XtraCharts.SeriesPoint() {SeriesPoint5, SeriesPoint6, SeriesPoint7, SeriesPoint8})
        DoughnutSeriesView2.ExplodeMode = DevExpress.XtraCharts.PieExplodeMode.UsePoints
        Series10.View = DoughnutSeriesView2
        Me.navViewStatus_ChartControl_Avid.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series10}
        Me.navViewStatus_ChartControl_Avid.Size = New System.Drawing.Size(329, 531)
        Me.navViewStatus_ChartControl_Avid.TabIndex = 4
        ChartTitle2.DXFont = New DevExpress.Drawing.DXFont("Tahoma", 12.0!)
        ChartTitle2.TitleID = 0
        Me.navViewStatus_ChartControl_Avid.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle2})
        '
        'navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid
        '
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid.Name = "navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid"
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid.Size = New System.Drawing.Size(0, 0)
        Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid.TabIndex = 0
        '
        'dateFilterContainerBig_StackPanel_Avid
        '
        Me.dateFilterContainerBig_StackPanel_Avid.AutoSize = True
        Me.dateFilterContainerBig_StackPanel_Avid.Controls.Add(Me.dateFilterContainerSmall_StackPanel_Avid)
        Me.dateFilterContainerBig_StackPanel_Avid.Dock = System.Windows.Forms.DockStyle.Top
        Me.dateFilterContainerBig_StackPanel_Avid.Location = New System.Drawing.Point(0, 0)
        Me.dateFilterContainerBig_StackPanel_Avid.Name = "dateFilterContainerBig_StackPanel_Avid"
        Me.dateFilterContainerBig_StackPanel_Avid.Padding = New System.Windows.Forms.Padding(6)
        Me.dateFilterContainerBig_StackPanel_Avid.Size = New System.Drawing.Size(1278, 52)
        Me.dateFilterContainerBig_StackPanel_Avid.TabIndex = 0
        '
        'dateFilterContainerSmall_StackPanel_Avid
        '
        Me.dateFilterContainerSmall_StackPanel_Avid.AutoSize = True
        Me.dateFilterContainerSmall_StackPanel_Avid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.dateFilterContainerSmall_StackPanel_Avid.Controls.Add(Me.dateFilterFrom_LabelControl_Avid)
        Me.dateFilterContainerSmall_StackPanel_Avid.Controls.Add(Me.dateFilterFrom_DateEdit_Avid)
        Me.dateFilterContainerSmall_StackPanel_Avid.Controls.Add(Me.dateFilterTo_LabelControl_Avid)
        Me.dateFilterContainerSmall_StackPanel_Avid.Controls.Add(Me.dateFilterTo_DateEdit_Avid)
        Me.dateFilterContainerSmall_StackPanel_Avid.Controls.Add(Me.dateFilter_Button_Avid)
        Me.dateFilterContainerSmall_StackPanel_Avid.Location = New System.Drawing.Point(9, 9)
        Me.dateFilterContainerSmall_StackPanel_Avid.Name = "dateFilterContainerSmall_StackPanel_Avid"
        Me.dateFilterContainerSmall_StackPanel_Avid.Size = New System.Drawing.Size(389, 34)
        Me.dateFilterContainerSmall_StackPanel_Avid.TabIndex = 0
        '
        'dateFilterFrom_LabelControl_Avid
        '
        Me.dateFilterFrom_LabelControl_Avid.Location = New System.Drawing.Point(9, 10)
        Me.dateFilterFrom_LabelControl_Avid.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.dateFilterFrom_LabelControl_Avid.Name = "dateFilterFrom_LabelControl_Avid"
        Me.dateFilterFrom_LabelControl_Avid.Size = New System.Drawing.Size(28, 13)
        Me.dateFilterFrom_LabelControl_Avid.TabIndex = 0
        Me.dateFilterFrom_LabelControl_Avid.Text = "From:"
        '
        'dateFilterFrom_DateEdit_Avid
        '
        Me.dateFilterFrom_DateEdit_Avid.EditValue = Nothing
        Me.dateFilterFrom_DateEdit_Avid.Location = New System.Drawing.Point(43, 5)
        Me.dateFilterFrom_DateEdit_Avid.Name = "dateFilterFrom_DateEdit_Avid"
        Me.dateFilterFrom_DateEdit_Avid.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterFrom_DateEdit_Avid.Properties.AutoHeight = False
        Me.dateFilterFrom_DateEdit_Avid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterFrom_DateEdit_Avid.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterFrom_DateEdit_Avid.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Fluent
        Me.dateFilterFrom_DateEdit_Avid.Properties.MaskSettings.Set("mask", "d")
        Me.dateFilterFrom_DateEdit_Avid.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterFrom_DateEdit_Avid.Size = New System.Drawing.Size(100, 24)
        Me.dateFilterFrom_DateEdit_Avid.TabIndex = 2
        Me.dateFilterFrom_DateEdit_Avid.UpdateSelectionWhenNavigating = True
        '
        'dateFilterTo_LabelControl_Avid
        '
        Me.dateFilterTo_LabelControl_Avid.Location = New System.Drawing.Point(156, 10)
        Me.dateFilterTo_LabelControl_Avid.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.dateFilterTo_LabelControl_Avid.Name = "dateFilterTo_LabelControl_Avid"
        Me.dateFilterTo_LabelControl_Avid.Size = New System.Drawing.Size(16, 13)
        Me.dateFilterTo_LabelControl_Avid.TabIndex = 0
        Me.dateFilterTo_LabelControl_Avid.Text = "To:"
        '
        'dateFilterTo_DateEdit_Avid
        '
        Me.dateFilterTo_DateEdit_Avid.EditValue = Nothing
        Me.dateFilterTo_DateEdit_Avid.Location = New System.Drawing.Point(178, 5)
        Me.dateFilterTo_DateEdit_Avid.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.dateFilterTo_DateEdit_Avid.Name = "dateFilterTo_DateEdit_Avid"
        Me.dateFilterTo_DateEdit_Avid.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterTo_DateEdit_Avid.Properties.AutoHeight = False
        Me.dateFilterTo_DateEdit_Avid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterTo_DateEdit_Avid.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateFilterTo_DateEdit_Avid.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Fluent
        Me.dateFilterTo_DateEdit_Avid.Properties.MaskSettings.Set("mask", "d")
        Me.dateFilterTo_DateEdit_Avid.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.dateFilterTo_DateEdit_Avid.Size = New System.Drawing.Size(100, 24)
        Me.dateFilterTo_DateEdit_Avid.TabIndex = 3
        Me.dateFilterTo_DateEdit_Avid.UpdateSelectionWhenNavigating = True
        '
        'dateFilter_Button_Avid
        '
        Me.dateFilter_Button_Avid.AutoSize = True
        Me.dateFilter_Button_Avid.AutoWidthInLayoutControl = True
        Me.dateFilter_Button_Avid.Location = New System.Drawing.Point(291, 6)
        Me.dateFilter_Button_Avid.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.dateFilter_Button_Avid.Name = "dateFilter_Button_Avid"
        Me.dateFilter_Button_Avid.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.dateFilter_Button_Avid.Size = New System.Drawing.Size(87, 22)
        Me.dateFilter_Button_Avid.TabIndex = 4
        Me.dateFilter_Button_Avid.Text = "Load Batches"
        '
        'navViewBatchesMenuItem_NavBarGroup_Avid
        '
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.Caption = "Batches"
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.ControlContainer = Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.Expanded = True
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.GroupClientHeight = 493
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.ImageOptions.ImageUri.Uri = "business%20objects/bo_note"
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.ImageOptions.SvgImage = CType(resources.GetObject("navViewBatchesMenuItem_NavBarGroup.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.navViewBatchesMenuItem_NavBarGroup_Avid.Name = "navViewBatchesMenuItem_NavBarGroup_Avid"
        '
        'navViewPaymentsMenuItem_NavBarGroup_Avid
        '
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.Caption = "Payments"
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.ControlContainer = Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.ImageOptions.ImageUri.Uri = "spreadsheet/financial"
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.ImageOptions.SvgImage = CType(resources.GetObject("navViewPaymentsMenuItem_NavBarGroup_Veltalix.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.ImageOptions.SvgImageColorizationMode = DevExpress.Utils.SvgImageColorizationMode.CommonPalette
        Me.navViewPaymentsMenuItem_NavBarGroup_Avid.Name = "navViewPaymentsMenuItem_NavBarGroup_Avid"
        '
        'layoutViewRoot_ControlGroup_Avid
        '
        Me.layoutViewRoot_ControlGroup_Avid.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layoutViewRoot_ControlGroup_Avid.GroupBordersVisible = False
        Me.layoutViewRoot_ControlGroup_Avid.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutViewLeftItem_LayoutControlItem_Avid, Me.layoutViewRightItem_LayoutControlItem_Avid, Me.layoutViewSplitter_SplitterItem_Avid})
        Me.layoutViewRoot_ControlGroup_Avid.Name = "layoutViewRoot_ControlGroup_Avid"
        Me.layoutViewRoot_ControlGroup_Avid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.layoutViewRoot_ControlGroup_Avid.Size = New System.Drawing.Size(1258, 712)
        Me.layoutViewRoot_ControlGroup_Avid.TextVisible = False
        '
        'layoutViewRightItem_LayoutControlItem_Avid
        '
        Me.layoutViewRightItem_LayoutControlItem_Avid.Control = Me.dataViewContainer_PanelControl_Avid
        Me.layoutViewRightItem_LayoutControlItem_Avid.Location = New System.Drawing.Point(343, 0)
        Me.layoutViewRightItem_LayoutControlItem_Avid.Name = "layoutViewRightItem_LayoutControlItem_Avid"
        Me.layoutViewRightItem_LayoutControlItem_Avid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.layoutViewRightItem_LayoutControlItem_Avid.Size = New System.Drawing.Size(915, 712)
        Me.layoutViewRightItem_LayoutControlItem_Avid.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutViewRightItem_LayoutControlItem_Avid.TextVisible = False
        '
        'layoutViewLeftItem_LayoutControlItem_Avid
        '
        Me.layoutViewLeftItem_LayoutControlItem_Avid.Control = Me.navViewContainer_PanelControl_Avid
        Me.layoutViewLeftItem_LayoutControlItem_Avid.Location = New System.Drawing.Point(0, 0)
        Me.layoutViewLeftItem_LayoutControlItem_Avid.Name = "layoutViewLeftItem_LayoutControlItem_Avid"
        Me.layoutViewLeftItem_LayoutControlItem_Avid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.layoutViewLeftItem_LayoutControlItem_Avid.Size = New System.Drawing.Size(333, 712)
        Me.layoutViewLeftItem_LayoutControlItem_Avid.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutViewLeftItem_LayoutControlItem_Avid.TextVisible = False
        '
        'layoutViewSplitter_SplitterItem_Avid
        '
        Me.layoutViewSplitter_SplitterItem_Avid.AllowHotTrack = True
        Me.layoutViewSplitter_SplitterItem_Avid.Location = New System.Drawing.Point(333, 0)
        Me.layoutViewSplitter_SplitterItem_Avid.Name = "layoutViewSplitter_SplitterItem_Avid"
        Me.layoutViewSplitter_SplitterItem_Avid.Size = New System.Drawing.Size(10, 712)
        '
        'loading_ProgressPanel
        '
        Me.loading_ProgressPanel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.loading_ProgressPanel.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.loading_ProgressPanel.Appearance.Options.UseBackColor = True
        Me.loading_ProgressPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.loading_ProgressPanel.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.loading_ProgressPanel.FrameCount = 60
        Me.loading_ProgressPanel.FrameInterval = 60
        Me.loading_ProgressPanel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.loading_ProgressPanel.Location = New System.Drawing.Point(529, 342)
        Me.loading_ProgressPanel.Name = "loading_ProgressPanel"
        Me.loading_ProgressPanel.Size = New System.Drawing.Size(200, 80)
        Me.loading_ProgressPanel.TabIndex = 1
        Me.loading_ProgressPanel.Text = "Loading"
        Me.loading_ProgressPanel.UseWaitCursor = True
        '
        'frmAPAutomation
        '
        Me.ClientSize = New System.Drawing.Size(1278, 794)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.loading_ProgressPanel)
        Me.Controls.Add(Me.tabControlMain)
        Me.IconOptions.Icon = CType(resources.GetObject("frmAPAutomation.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmAPAutomation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AP Automation"
        CType(Me.dataViewDetails_PaymentHistory_GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataView_GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataViewDetails_Invoices_GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataViewDetails_BatchHistory_GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataViewMaster_GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navView_NavBarControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navView_NavBarControl.ResumeLayout(False)
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.ResumeLayout(False)
        CType(SimpleDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DoughnutSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DoughnutSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navViewStatus_ChartControl_Veltalix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navViewContainer_PanelControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navViewContainer_PanelControl.ResumeLayout(False)
        CType(Me.dataViewContainer_PanelControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dataViewContainer_PanelControl.ResumeLayout(False)
        CType(Me.layoutView_LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutView_LayoutControl.ResumeLayout(False)
        CType(Me.layoutViewRoot_ControlGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewLeftItem_LayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewRightItem_LayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewSplitter_SplitterItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterTo_DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterTo_DateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterContainerBig_StackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dateFilterContainerBig_StackPanel.ResumeLayout(False)
        Me.dateFilterContainerBig_StackPanel.PerformLayout()
        CType(Me.dateFilterContainerSmall_StackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dateFilterContainerSmall_StackPanel.ResumeLayout(False)
        Me.dateFilterContainerSmall_StackPanel.PerformLayout()
        CType(Me.dateFilterFrom_DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterFrom_DateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewContainer_PanelControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutViewContainer_PanelControl.ResumeLayout(False)
        Me.layoutViewContainer_PanelControl.PerformLayout()
        CType(Me.dataViewDetails_PaymentHistory_GridView_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataViewDetails_Invoices_GridView_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataViewDetails_ChildPayments_GridView_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataView_GridControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataViewMaster_GridView_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navView_NavBarControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navView_NavBarControl_Avid.ResumeLayout(False)
        Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.ResumeLayout(False)
        CType(SimpleDiagram5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DoughnutSeriesLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DoughnutSeriesView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navViewStatus_ChartControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navViewContainer_PanelControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navViewContainer_PanelControl_Avid.ResumeLayout(False)
        CType(Me.dataViewContainer_PanelControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dataViewContainer_PanelControl_Avid.ResumeLayout(False)
        CType(Me.layoutView_LayoutControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutView_LayoutControl_Avid.ResumeLayout(False)
        CType(Me.layoutViewRoot_ControlGroup_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewLeftItem_LayoutControlItem_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewRightItem_LayoutControlItem_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewSplitter_SplitterItem_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterContainerBig_StackPanel_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dateFilterContainerBig_StackPanel_Avid.ResumeLayout(False)
        Me.dateFilterContainerBig_StackPanel_Avid.PerformLayout()
        CType(Me.dateFilterContainerSmall_StackPanel_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dateFilterContainerSmall_StackPanel_Avid.ResumeLayout(False)
        Me.dateFilterContainerSmall_StackPanel_Avid.PerformLayout()
        CType(Me.dateFilterFrom_DateEdit_Avid.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterFrom_DateEdit_Avid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterTo_DateEdit_Avid.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateFilterTo_DateEdit_Avid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewContainer_PanelControl_Avid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutViewContainer_PanelControl_Avid.ResumeLayout(False)
        Me.layoutViewContainer_PanelControl_Avid.PerformLayout()
        Me.tabControlMain.ResumeLayout(False)
        Me.tabVeltalix.ResumeLayout(False)
        Me.tabVeltalix.PerformLayout()
        Me.tabAvid.ResumeLayout(False)
        Me.tabAvid.PerformLayout()
        Me.btnPrint.BringToFront()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
