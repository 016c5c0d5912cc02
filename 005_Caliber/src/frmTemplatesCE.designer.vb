Partial Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplatesCE))
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.cmTemplates = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmSepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.cmCopyAssignment = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmPasteAssignment = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmSepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.cmConvertExistingTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkDefaultWorkOrderTemplate = New ControlsLib.TGCheckBox()
        Me.btnGlobalMailMatrixOverride = New ControlsLib.DJButton()
        Me.clstUsage = New ControlsLib.TGCheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkMailingMatrix = New ControlsLib.TGCheckBox()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.lstTemplateFieldCodes = New ControlsLib.TGListBox()
        Me.chkAfter = New ControlsLib.TGCheckBox()
        Me.txtBlankText = New ControlsLib.DJTextBox()
        Me.chkIsBlank = New ControlsLib.TGCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rDESC = New ControlsLib.BMRadioButton()
        Me.rASC = New ControlsLib.BMRadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nItemCount = New DevExpress.XtraEditors.SpinEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nMaxWidth = New DevExpress.XtraEditors.SpinEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.nMaxHeight = New DevExpress.XtraEditors.SpinEdit()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlAfter = New DevExpress.XtraEditors.PanelControl()
        Me.chkCRAfterSuffix = New ControlsLib.TGCheckBox()
        Me.txtSuffix = New ControlsLib.DJTextBox()
        Me.chkSuffix = New ControlsLib.TGCheckBox()
        Me.chkCRBeforeSuffix = New ControlsLib.TGCheckBox()
        Me.pnlBefore = New DevExpress.XtraEditors.PanelControl()
        Me.chkCRAfterPrefix = New ControlsLib.TGCheckBox()
        Me.txtPrefix = New ControlsLib.DJTextBox()
        Me.chkPrefix = New ControlsLib.TGCheckBox()
        Me.chkCRBeforePrefix = New ControlsLib.TGCheckBox()
        Me.chkBefore = New ControlsLib.TGCheckBox()
        Me.tvAssign = New ControlsLib.DJTreeView()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.pnlFieldCodes = New DevExpress.XtraEditors.PanelControl()
        Me.rAssignSelected = New ControlsLib.BMRadioButton()
        Me.rAssignAll = New ControlsLib.BMRadioButton()
        Me.lblTemplateID = New System.Windows.Forms.Label()
        Me.lblTemplateIDLabel = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDateCreated = New System.Windows.Forms.Label()
        Me.lblLastUsed = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNumLetters = New System.Windows.Forms.Label()
        Me.lblCreatedBy = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLastModified = New System.Windows.Forms.Label()
        Me.lblSystemFilename = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblModifiedBy = New System.Windows.Forms.Label()
        Me.Panel2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnFixTemplates = New System.Windows.Forms.Button()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.splitMain = New DevExpress.XtraEditors.SplitContainerControl()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpGeneralNew = New DevExpress.XtraTab.XtraTabPage()
        Me.tpParametersNew = New DevExpress.XtraTab.XtraTabPage()
        Me.splitFieldCodes = New DevExpress.XtraEditors.SplitContainerControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lblFieldCodes = New DevExpress.XtraEditors.LabelControl()
        Me.tpAssignmentsNew = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAssign = New DevExpress.XtraEditors.PanelControl()
        Me.tsFieldCodeContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsFieldCode = New DevExpress.XtraBars.Bar()
        Me.tsbExpandAllNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCollapseAllNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCopyNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPasteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbGroupByUsageNew = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbNewTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSaveTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbLoadTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.popLoadTemplates = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tsbLoadDifferentTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbLoadBlankTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCopyThisTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbTemplateDemoData = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbTemplateDemoDataHighlightColor = New DevExpress.XtraBars.BarButtonItem()
        Me.popHighlightColors = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tsbHighlightNone = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHighlightBlue = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHighlightCyan = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHighlightGreen = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHighlightMagenta = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHighlightRed = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHighlightYellow = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbShowHideFieldCodeChooserNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsFM = New DevExpress.XtraBars.Bar()
        Me.tsbFMFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popFile = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popFileNew = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileSave = New DevExpress.XtraBars.BarButtonItem()
        Me.popFilePrintFieldCodes = New DevExpress.XtraBars.BarSubItem()
        Me.popPrintAllFieldCodes = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintViolation = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintMaintenance = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintArchitectural = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintMisc = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintEscrow = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintDelinquency = New DevExpress.XtraBars.BarButtonItem()
        Me.popPrintReportCover = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbFMEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.popEdit = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popEditCopyAssignment = New DevExpress.XtraBars.BarButtonItem()
        Me.popEditPasteAssignment = New DevExpress.XtraBars.BarButtonItem()
        Me.popEditDemoData = New DevExpress.XtraBars.BarButtonItem()
        Me.popEditDeleteTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbFMTools = New DevExpress.XtraBars.BarButtonItem()
        Me.popTools = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popToolsClearLocalCopies = New DevExpress.XtraBars.BarButtonItem()
        Me.popToolsCleanupTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbColorNone = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbColorBlue = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbColorCyan = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbColorGreen = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbColorMagenta = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbColorRed = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbColorYellow = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem7 = New DevExpress.XtraBars.BarCheckItem()
        Me.tpStatsNew = New DevExpress.XtraTab.XtraTabPage()
        Me.bwFixTemplates = New System.ComponentModel.BackgroundWorker()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmTemplates.SuspendLayout()
        CType(Me.chkDefaultWorkOrderTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultWorkOrderTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGlobalMailMatrixOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailingMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailingMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstTemplateFieldCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAfter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBlankText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsBlank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsBlank.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nItemCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nMaxWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nMaxHeight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAfter.SuspendLayout()
        CType(Me.chkCRAfterSuffix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCRAfterSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSuffix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCRBeforeSuffix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCRBeforeSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBefore.SuspendLayout()
        CType(Me.chkCRAfterPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCRAfterPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCRBeforePrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCRBeforePrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvAssign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFieldCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFieldCodes.SuspendLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.SuspendLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpGeneralNew.SuspendLayout()
        Me.tpParametersNew.SuspendLayout()
        CType(Me.splitFieldCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitFieldCodes.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.tpAssignmentsNew.SuspendLayout()
        CType(Me.pnlAssign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAssign.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popLoadTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popHighlightColors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popTools, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpStatsNew.SuspendLayout()
        Me.SuspendLayout()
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
        'TreeListColumn2
        '
        Me.TreeListColumn2.Caption = " "
        Me.TreeListColumn2.FieldName = "TreeListColumn2"
        Me.TreeListColumn2.MinWidth = 34
        Me.TreeListColumn2.Name = "TreeListColumn2"
        Me.TreeListColumn2.Visible = True
        Me.TreeListColumn2.VisibleIndex = 0
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.ContextMenuStrip = Me.cmTemplates
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(230, 526)
        Me.tvMain.TabIndex = 0
        '
        'cmTemplates
        '
        Me.cmTemplates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAdd, Me.cmEdit, Me.cmDelete, Me.cmSepOne, Me.cmCopyAssignment, Me.cmPasteAssignment, Me.cmSepTwo, Me.cmConvertExistingTemplate})
        Me.cmTemplates.Name = "cmTemplates"
        Me.cmTemplates.Size = New System.Drawing.Size(244, 148)
        '
        'cmAdd
        '
        Me.cmAdd.Name = "cmAdd"
        Me.cmAdd.Size = New System.Drawing.Size(243, 22)
        Me.cmAdd.Text = "Add Template"
        '
        'cmEdit
        '
        Me.cmEdit.Name = "cmEdit"
        Me.cmEdit.Size = New System.Drawing.Size(243, 22)
        Me.cmEdit.Text = "Edit Template"
        '
        'cmDelete
        '
        Me.cmDelete.Name = "cmDelete"
        Me.cmDelete.Size = New System.Drawing.Size(243, 22)
        Me.cmDelete.Text = "Delete Template"
        '
        'cmSepOne
        '
        Me.cmSepOne.Name = "cmSepOne"
        Me.cmSepOne.Size = New System.Drawing.Size(240, 6)
        '
        'cmCopyAssignment
        '
        Me.cmCopyAssignment.Name = "cmCopyAssignment"
        Me.cmCopyAssignment.Size = New System.Drawing.Size(243, 22)
        Me.cmCopyAssignment.Text = "Copy Assignments"
        '
        'cmPasteAssignment
        '
        Me.cmPasteAssignment.Name = "cmPasteAssignment"
        Me.cmPasteAssignment.Size = New System.Drawing.Size(243, 22)
        Me.cmPasteAssignment.Text = "Paste Assignments"
        '
        'cmSepTwo
        '
        Me.cmSepTwo.Name = "cmSepTwo"
        Me.cmSepTwo.Size = New System.Drawing.Size(240, 6)
        Me.cmSepTwo.Visible = False
        '
        'cmConvertExistingTemplate
        '
        Me.cmConvertExistingTemplate.Name = "cmConvertExistingTemplate"
        Me.cmConvertExistingTemplate.Size = New System.Drawing.Size(243, 22)
        Me.cmConvertExistingTemplate.Text = "Convert Existing Word Template"
        Me.cmConvertExistingTemplate.Visible = False
        '
        'chkDefaultWorkOrderTemplate
        '
        Me.chkDefaultWorkOrderTemplate.AutoCheck = False
        Me.chkDefaultWorkOrderTemplate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultWorkOrderTemplate.Location = New System.Drawing.Point(14, 259)
        Me.chkDefaultWorkOrderTemplate.Name = "chkDefaultWorkOrderTemplate"
        Me.chkDefaultWorkOrderTemplate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefaultWorkOrderTemplate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultWorkOrderTemplate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDefaultWorkOrderTemplate.Properties.AutoHeight = False
        Me.chkDefaultWorkOrderTemplate.Properties.Caption = "Use as Default Template for All Work Orders"
        Me.chkDefaultWorkOrderTemplate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultWorkOrderTemplate.Size = New System.Drawing.Size(252, 19)
        Me.chkDefaultWorkOrderTemplate.TabIndex = 37
        Me.chkDefaultWorkOrderTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultWorkOrderTemplate.UseVisualStyleBackColor = False
        Me.chkDefaultWorkOrderTemplate.Visible = False
        '
        'btnGlobalMailMatrixOverride
        '
        Me.btnGlobalMailMatrixOverride.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGlobalMailMatrixOverride.Enabled = False
        Me.btnGlobalMailMatrixOverride.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGlobalMailMatrixOverride.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGlobalMailMatrixOverride.ImageKey = ""
        Me.btnGlobalMailMatrixOverride.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGlobalMailMatrixOverride.Location = New System.Drawing.Point(37, 211)
        Me.btnGlobalMailMatrixOverride.Name = "btnGlobalMailMatrixOverride"
        Me.btnGlobalMailMatrixOverride.Size = New System.Drawing.Size(183, 23)
        Me.btnGlobalMailMatrixOverride.TabIndex = 36
        Me.btnGlobalMailMatrixOverride.Text = "Global Mail Matrix Override..."
        Me.btnGlobalMailMatrixOverride.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGlobalMailMatrixOverride.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGlobalMailMatrixOverride.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGlobalMailMatrixOverride.UseVisualStyleBackColor = False
        '
        'clstUsage
        '
        Me.clstUsage.CheckOnClick = True
        Me.clstUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstUsage.FormattingEnabled = False
        Me.clstUsage.IntegralHeight = False
        Me.clstUsage.Items.Add("Violation Letter")
        Me.clstUsage.Items.Add("Work Order")
        Me.clstUsage.Items.Add("Delinquency Letter")
        Me.clstUsage.Items.Add("Miscellaneous Letter")
        Me.clstUsage.Items.Add("Architectural Letter")
        Me.clstUsage.Items.Add("Maintenance Company Invoice")
        Me.clstUsage.Items.Add("Escrow Document")
        Me.clstUsage.Location = New System.Drawing.Point(11, 80)
        Me.clstUsage.Name = "clstUsage"
        Me.clstUsage.Size = New System.Drawing.Size(211, 84)
        Me.clstUsage.Sorted = False
        Me.clstUsage.TabIndex = 33
        Me.clstUsage.ThreeDCheckBoxes = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Usage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Template Name:"
        '
        'chkMailingMatrix
        '
        Me.chkMailingMatrix.AutoCheck = False
        Me.chkMailingMatrix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMailingMatrix.Location = New System.Drawing.Point(14, 188)
        Me.chkMailingMatrix.Name = "chkMailingMatrix"
        Me.chkMailingMatrix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMailingMatrix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMailingMatrix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkMailingMatrix.Properties.AutoHeight = False
        Me.chkMailingMatrix.Properties.Caption = "Include in Mailing Matrix"
        Me.chkMailingMatrix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMailingMatrix.Size = New System.Drawing.Size(154, 19)
        Me.chkMailingMatrix.TabIndex = 6
        Me.chkMailingMatrix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMailingMatrix.UseVisualStyleBackColor = False
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(11, 25)
        Me.txtName.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(503, 20)
        Me.txtName.TabIndex = 29
        Me.txtName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstTemplateFieldCodes
        '
        Me.lstTemplateFieldCodes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstTemplateFieldCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTemplateFieldCodes.FormattingEnabled = False
        Me.lstTemplateFieldCodes.Location = New System.Drawing.Point(0, 24)
        Me.lstTemplateFieldCodes.Name = "lstTemplateFieldCodes"
        Me.lstTemplateFieldCodes.Size = New System.Drawing.Size(166, 435)
        Me.lstTemplateFieldCodes.Sorted = False
        Me.lstTemplateFieldCodes.TabIndex = 0
        '
        'chkAfter
        '
        Me.chkAfter.AutoCheck = False
        Me.chkAfter.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAfter.Location = New System.Drawing.Point(15, 126)
        Me.chkAfter.Name = "chkAfter"
        Me.chkAfter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAfter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAfter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAfter.Properties.AutoHeight = False
        Me.chkAfter.Properties.Caption = "If field code value IS NOT BLANK, then insert the following AFTER the value:"
        Me.chkAfter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAfter.Size = New System.Drawing.Size(342, 25)
        Me.chkAfter.TabIndex = 15
        Me.chkAfter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAfter.UseVisualStyleBackColor = False
        '
        'txtBlankText
        '
        Me.txtBlankText.AcceptsReturn = False
        Me.txtBlankText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBlankText.AutoCompleteCustomSource = Nothing
        Me.txtBlankText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBlankText.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBlankText.Enabled = False
        Me.txtBlankText.Location = New System.Drawing.Point(44, 284)
        Me.txtBlankText.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBlankText.Name = "txtBlankText"
        Me.txtBlankText.PasswordChar = ""
        Me.txtBlankText.ShortCutsEnabled = False
        Me.txtBlankText.Size = New System.Drawing.Size(345, 20)
        Me.txtBlankText.TabIndex = 18
        Me.txtBlankText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkIsBlank
        '
        Me.chkIsBlank.AutoCheck = False
        Me.chkIsBlank.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkIsBlank.Location = New System.Drawing.Point(15, 251)
        Me.chkIsBlank.Name = "chkIsBlank"
        Me.chkIsBlank.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIsBlank.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIsBlank.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIsBlank.Properties.AutoHeight = False
        Me.chkIsBlank.Properties.Caption = "If field code value IS BLANK, then insert the following value:"
        Me.chkIsBlank.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIsBlank.Size = New System.Drawing.Size(394, 19)
        Me.chkIsBlank.TabIndex = 17
        Me.chkIsBlank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIsBlank.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rDESC)
        Me.GroupBox1.Controls.Add(Me.rASC)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.nItemCount)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.nMaxWidth)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.nMaxHeight)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 321)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(322, 92)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Image Parameters"
        '
        'rDESC
        '
        Me.rDESC.AutoSize = True
        Me.rDESC.Location = New System.Drawing.Point(192, 66)
        Me.rDESC.Name = "rDESC"
        Me.rDESC.Size = New System.Drawing.Size(106, 17)
        Me.rDESC.TabIndex = 8
        Me.rDESC.Text = "Newest to oldest"
        Me.rDESC.UseVisualStyleBackColor = False
        '
        'rASC
        '
        Me.rASC.AutoSize = True
        Me.rASC.Checked = True
        Me.rASC.Location = New System.Drawing.Point(192, 48)
        Me.rASC.Name = "rASC"
        Me.rASC.Size = New System.Drawing.Size(107, 17)
        Me.rASC.TabIndex = 7
        Me.rASC.TabStop = True
        Me.rASC.Text = "Oldest to newest"
        Me.rASC.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(150, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Order:"
        '
        'nItemCount
        '
        Me.nItemCount.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nItemCount.Location = New System.Drawing.Point(82, 52)
        Me.nItemCount.Name = "nItemCount"
        Me.nItemCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nItemCount.Properties.DisplayFormat.FormatString = "N0"
        Me.nItemCount.Properties.EditFormat.FormatString = "N0"
        Me.nItemCount.Properties.IsFloatValue = False
        Me.nItemCount.Properties.Mask.EditMask = "N0"
        Me.nItemCount.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nItemCount.Size = New System.Drawing.Size(57, 20)
        Me.nItemCount.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.nItemCount, "0 = All images")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Max count:"
        Me.ToolTip1.SetToolTip(Me.Label9, "0 = All images")
        '
        'nMaxWidth
        '
        Me.nMaxWidth.EditValue = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nMaxWidth.Location = New System.Drawing.Point(220, 21)
        Me.nMaxWidth.Name = "nMaxWidth"
        Me.nMaxWidth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nMaxWidth.Properties.DisplayFormat.FormatString = "N0"
        Me.nMaxWidth.Properties.EditFormat.FormatString = "N0"
        Me.nMaxWidth.Properties.IsFloatValue = False
        Me.nMaxWidth.Properties.Mask.EditMask = "N0"
        Me.nMaxWidth.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nMaxWidth.Size = New System.Drawing.Size(57, 20)
        Me.nMaxWidth.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.nMaxWidth, "(in pixels)")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(150, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Max width:"
        Me.ToolTip1.SetToolTip(Me.Label11, "(in pixels)")
        '
        'nMaxHeight
        '
        Me.nMaxHeight.EditValue = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nMaxHeight.Location = New System.Drawing.Point(82, 21)
        Me.nMaxHeight.Name = "nMaxHeight"
        Me.nMaxHeight.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nMaxHeight.Properties.DisplayFormat.FormatString = "N0"
        Me.nMaxHeight.Properties.EditFormat.FormatString = "N0"
        Me.nMaxHeight.Properties.IsFloatValue = False
        Me.nMaxHeight.Properties.Mask.EditMask = "N0"
        Me.nMaxHeight.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nMaxHeight.Size = New System.Drawing.Size(57, 20)
        Me.nMaxHeight.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.nMaxHeight, "(in pixels)")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Max height:"
        Me.ToolTip1.SetToolTip(Me.Label15, "(in pixels)")
        '
        'pnlAfter
        '
        Me.pnlAfter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAfter.Controls.Add(Me.chkCRAfterSuffix)
        Me.pnlAfter.Controls.Add(Me.txtSuffix)
        Me.pnlAfter.Controls.Add(Me.chkSuffix)
        Me.pnlAfter.Controls.Add(Me.chkCRBeforeSuffix)
        Me.pnlAfter.Enabled = False
        Me.pnlAfter.Location = New System.Drawing.Point(37, 157)
        Me.pnlAfter.Name = "pnlAfter"
        Me.pnlAfter.Size = New System.Drawing.Size(389, 79)
        Me.pnlAfter.TabIndex = 16
        '
        'chkCRAfterSuffix
        '
        Me.chkCRAfterSuffix.AutoCheck = False
        Me.chkCRAfterSuffix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRAfterSuffix.Location = New System.Drawing.Point(7, 53)
        Me.chkCRAfterSuffix.Name = "chkCRAfterSuffix"
        Me.chkCRAfterSuffix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCRAfterSuffix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRAfterSuffix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCRAfterSuffix.Properties.AutoHeight = False
        Me.chkCRAfterSuffix.Properties.Caption = "New line (after text)"
        Me.chkCRAfterSuffix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRAfterSuffix.Size = New System.Drawing.Size(126, 19)
        Me.chkCRAfterSuffix.TabIndex = 3
        Me.chkCRAfterSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRAfterSuffix.UseVisualStyleBackColor = False
        '
        'txtSuffix
        '
        Me.txtSuffix.AcceptsReturn = False
        Me.txtSuffix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuffix.AutoCompleteCustomSource = Nothing
        Me.txtSuffix.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSuffix.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSuffix.Enabled = False
        Me.txtSuffix.Location = New System.Drawing.Point(82, 27)
        Me.txtSuffix.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.PasswordChar = ""
        Me.txtSuffix.ShortCutsEnabled = False
        Me.txtSuffix.Size = New System.Drawing.Size(302, 20)
        Me.txtSuffix.TabIndex = 2
        Me.txtSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSuffix
        '
        Me.chkSuffix.AutoCheck = False
        Me.chkSuffix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSuffix.Location = New System.Drawing.Point(7, 29)
        Me.chkSuffix.Name = "chkSuffix"
        Me.chkSuffix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSuffix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSuffix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSuffix.Properties.AutoHeight = False
        Me.chkSuffix.Properties.Caption = "This text:"
        Me.chkSuffix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSuffix.Size = New System.Drawing.Size(71, 19)
        Me.chkSuffix.TabIndex = 1
        Me.chkSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSuffix.UseVisualStyleBackColor = False
        '
        'chkCRBeforeSuffix
        '
        Me.chkCRBeforeSuffix.AutoCheck = False
        Me.chkCRBeforeSuffix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRBeforeSuffix.Location = New System.Drawing.Point(7, 6)
        Me.chkCRBeforeSuffix.Name = "chkCRBeforeSuffix"
        Me.chkCRBeforeSuffix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCRBeforeSuffix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRBeforeSuffix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCRBeforeSuffix.Properties.AutoHeight = False
        Me.chkCRBeforeSuffix.Properties.Caption = "New line (before text)"
        Me.chkCRBeforeSuffix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRBeforeSuffix.Size = New System.Drawing.Size(136, 19)
        Me.chkCRBeforeSuffix.TabIndex = 0
        Me.chkCRBeforeSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRBeforeSuffix.UseVisualStyleBackColor = False
        '
        'pnlBefore
        '
        Me.pnlBefore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBefore.Controls.Add(Me.chkCRAfterPrefix)
        Me.pnlBefore.Controls.Add(Me.txtPrefix)
        Me.pnlBefore.Controls.Add(Me.chkPrefix)
        Me.pnlBefore.Controls.Add(Me.chkCRBeforePrefix)
        Me.pnlBefore.Enabled = False
        Me.pnlBefore.Location = New System.Drawing.Point(37, 36)
        Me.pnlBefore.Name = "pnlBefore"
        Me.pnlBefore.Size = New System.Drawing.Size(389, 79)
        Me.pnlBefore.TabIndex = 14
        '
        'chkCRAfterPrefix
        '
        Me.chkCRAfterPrefix.AutoCheck = False
        Me.chkCRAfterPrefix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRAfterPrefix.Location = New System.Drawing.Point(7, 53)
        Me.chkCRAfterPrefix.Name = "chkCRAfterPrefix"
        Me.chkCRAfterPrefix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCRAfterPrefix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRAfterPrefix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCRAfterPrefix.Properties.AutoHeight = False
        Me.chkCRAfterPrefix.Properties.Caption = "New line (after text)"
        Me.chkCRAfterPrefix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRAfterPrefix.Size = New System.Drawing.Size(126, 19)
        Me.chkCRAfterPrefix.TabIndex = 3
        Me.chkCRAfterPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRAfterPrefix.UseVisualStyleBackColor = False
        '
        'txtPrefix
        '
        Me.txtPrefix.AcceptsReturn = False
        Me.txtPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrefix.AutoCompleteCustomSource = Nothing
        Me.txtPrefix.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPrefix.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPrefix.Enabled = False
        Me.txtPrefix.Location = New System.Drawing.Point(82, 27)
        Me.txtPrefix.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.PasswordChar = ""
        Me.txtPrefix.ShortCutsEnabled = False
        Me.txtPrefix.Size = New System.Drawing.Size(302, 20)
        Me.txtPrefix.TabIndex = 2
        Me.txtPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPrefix
        '
        Me.chkPrefix.AutoCheck = False
        Me.chkPrefix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrefix.Location = New System.Drawing.Point(7, 29)
        Me.chkPrefix.Name = "chkPrefix"
        Me.chkPrefix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrefix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrefix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPrefix.Properties.AutoHeight = False
        Me.chkPrefix.Properties.Caption = "This text:"
        Me.chkPrefix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrefix.Size = New System.Drawing.Size(71, 19)
        Me.chkPrefix.TabIndex = 1
        Me.chkPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrefix.UseVisualStyleBackColor = False
        '
        'chkCRBeforePrefix
        '
        Me.chkCRBeforePrefix.AutoCheck = False
        Me.chkCRBeforePrefix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRBeforePrefix.Location = New System.Drawing.Point(7, 6)
        Me.chkCRBeforePrefix.Name = "chkCRBeforePrefix"
        Me.chkCRBeforePrefix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCRBeforePrefix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRBeforePrefix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCRBeforePrefix.Properties.AutoHeight = False
        Me.chkCRBeforePrefix.Properties.Caption = "New line (before text)"
        Me.chkCRBeforePrefix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCRBeforePrefix.Size = New System.Drawing.Size(136, 19)
        Me.chkCRBeforePrefix.TabIndex = 0
        Me.chkCRBeforePrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCRBeforePrefix.UseVisualStyleBackColor = False
        '
        'chkBefore
        '
        Me.chkBefore.AutoCheck = False
        Me.chkBefore.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBefore.Location = New System.Drawing.Point(15, 5)
        Me.chkBefore.Name = "chkBefore"
        Me.chkBefore.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBefore.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBefore.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBefore.Properties.AutoHeight = False
        Me.chkBefore.Properties.Caption = "If field code value IS NOT BLANK, then insert the following BEFORE the value:"
        Me.chkBefore.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBefore.Size = New System.Drawing.Size(342, 31)
        Me.chkBefore.TabIndex = 13
        Me.chkBefore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBefore.UseVisualStyleBackColor = False
        '
        'tvAssign
        '
        Me.tvAssign.AllowDragDrop = False
        Me.tvAssign.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn2})
        Me.tvAssign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAssign.Enabled = False
        Me.tvAssign.Location = New System.Drawing.Point(2, 2)
        Me.tvAssign.Name = "tvAssign"
        Me.tvAssign.OptionsBehavior.Editable = False
        Me.tvAssign.OptionsCustomization.AllowBandMoving = False
        Me.tvAssign.OptionsCustomization.AllowBandResizing = False
        Me.tvAssign.OptionsCustomization.AllowColumnMoving = False
        Me.tvAssign.OptionsCustomization.AllowColumnResizing = False
        Me.tvAssign.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvAssign.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvAssign.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.tvAssign.OptionsSelection.KeepSelectedOnClick = False
        Me.tvAssign.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvAssign.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvAssign.OptionsView.ShowCheckBoxes = True
        Me.tvAssign.OptionsView.ShowColumns = False
        Me.tvAssign.OptionsView.ShowIndicator = False
        Me.tvAssign.RowHeight = 22
        Me.tvAssign.SelectedNode = Nothing
        Me.tvAssign.SelectedNodes = Nothing
        Me.tvAssign.Size = New System.Drawing.Size(541, 351)
        Me.tvAssign.TabIndex = 6
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, -28)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(528, 31)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(528, 29)
        '
        'pnlFieldCodes
        '
        Me.pnlFieldCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFieldCodes.Controls.Add(Me.rAssignSelected)
        Me.pnlFieldCodes.Controls.Add(Me.rAssignAll)
        Me.pnlFieldCodes.Location = New System.Drawing.Point(3, 30)
        Me.pnlFieldCodes.Name = "pnlFieldCodes"
        Me.pnlFieldCodes.Size = New System.Drawing.Size(545, 45)
        Me.pnlFieldCodes.TabIndex = 5
        '
        'rAssignSelected
        '
        Me.rAssignSelected.AutoSize = True
        Me.rAssignSelected.Location = New System.Drawing.Point(9, 24)
        Me.rAssignSelected.Name = "rAssignSelected"
        Me.rAssignSelected.Size = New System.Drawing.Size(101, 17)
        Me.rAssignSelected.TabIndex = 1
        Me.rAssignSelected.Text = "Selected Clients"
        Me.rAssignSelected.UseVisualStyleBackColor = False
        '
        'rAssignAll
        '
        Me.rAssignAll.AutoSize = True
        Me.rAssignAll.Checked = True
        Me.rAssignAll.Location = New System.Drawing.Point(9, 5)
        Me.rAssignAll.Name = "rAssignAll"
        Me.rAssignAll.Size = New System.Drawing.Size(71, 17)
        Me.rAssignAll.TabIndex = 0
        Me.rAssignAll.TabStop = True
        Me.rAssignAll.Text = "All Clients"
        Me.rAssignAll.UseVisualStyleBackColor = False
        '
        'lblTemplateID
        '
        Me.lblTemplateID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTemplateID.AutoSize = True
        Me.lblTemplateID.Location = New System.Drawing.Point(82, 478)
        Me.lblTemplateID.Name = "lblTemplateID"
        Me.lblTemplateID.Size = New System.Drawing.Size(13, 13)
        Me.lblTemplateID.TabIndex = 35
        Me.lblTemplateID.Text = "0"
        Me.lblTemplateID.Visible = False
        '
        'lblTemplateIDLabel
        '
        Me.lblTemplateIDLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTemplateIDLabel.AutoSize = True
        Me.lblTemplateIDLabel.Location = New System.Drawing.Point(3, 478)
        Me.lblTemplateIDLabel.Name = "lblTemplateIDLabel"
        Me.lblTemplateIDLabel.Size = New System.Drawing.Size(72, 13)
        Me.lblTemplateIDLabel.TabIndex = 34
        Me.lblTemplateIDLabel.Text = "TemplateID:  "
        Me.lblTemplateIDLabel.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(20, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "# of Letters:"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(124, 177)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(119, 13)
        Me.lblVersion.TabIndex = 48
        Me.lblVersion.Text = "<Template Version>"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(20, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Date Created:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(20, 177)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Template Version:"
        '
        'lblDateCreated
        '
        Me.lblDateCreated.AutoSize = True
        Me.lblDateCreated.BackColor = System.Drawing.Color.Transparent
        Me.lblDateCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateCreated.Location = New System.Drawing.Point(124, 72)
        Me.lblDateCreated.Name = "lblDateCreated"
        Me.lblDateCreated.Size = New System.Drawing.Size(96, 13)
        Me.lblDateCreated.TabIndex = 34
        Me.lblDateCreated.Text = "<Date Created>"
        '
        'lblLastUsed
        '
        Me.lblLastUsed.AutoSize = True
        Me.lblLastUsed.BackColor = System.Drawing.Color.Transparent
        Me.lblLastUsed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastUsed.Location = New System.Drawing.Point(124, 39)
        Me.lblLastUsed.Name = "lblLastUsed"
        Me.lblLastUsed.Size = New System.Drawing.Size(78, 13)
        Me.lblLastUsed.TabIndex = 46
        Me.lblLastUsed.Text = "<Last Used>"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(20, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Created By:"
        '
        'lblNumLetters
        '
        Me.lblNumLetters.AutoSize = True
        Me.lblNumLetters.BackColor = System.Drawing.Color.Transparent
        Me.lblNumLetters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumLetters.Location = New System.Drawing.Point(124, 21)
        Me.lblNumLetters.Name = "lblNumLetters"
        Me.lblNumLetters.Size = New System.Drawing.Size(89, 13)
        Me.lblNumLetters.TabIndex = 45
        Me.lblNumLetters.Text = "<Num Letters>"
        '
        'lblCreatedBy
        '
        Me.lblCreatedBy.AutoSize = True
        Me.lblCreatedBy.BackColor = System.Drawing.Color.Transparent
        Me.lblCreatedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreatedBy.Location = New System.Drawing.Point(124, 90)
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.Size = New System.Drawing.Size(83, 13)
        Me.lblCreatedBy.TabIndex = 36
        Me.lblCreatedBy.Text = "<Created By>"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(20, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Last Used:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(20, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Last Modified:"
        '
        'lblLastModified
        '
        Me.lblLastModified.AutoSize = True
        Me.lblLastModified.BackColor = System.Drawing.Color.Transparent
        Me.lblLastModified.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModified.Location = New System.Drawing.Point(124, 108)
        Me.lblLastModified.Name = "lblLastModified"
        Me.lblLastModified.Size = New System.Drawing.Size(97, 13)
        Me.lblLastModified.TabIndex = 38
        Me.lblLastModified.Text = "<Last Modified>"
        '
        'lblSystemFilename
        '
        Me.lblSystemFilename.AutoSize = True
        Me.lblSystemFilename.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemFilename.Location = New System.Drawing.Point(124, 159)
        Me.lblSystemFilename.Name = "lblSystemFilename"
        Me.lblSystemFilename.Size = New System.Drawing.Size(115, 13)
        Me.lblSystemFilename.TabIndex = 42
        Me.lblSystemFilename.Text = "<System Filename>"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(20, 126)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Modified By:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(20, 159)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 13)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "System Filename:"
        '
        'lblModifiedBy
        '
        Me.lblModifiedBy.AutoSize = True
        Me.lblModifiedBy.BackColor = System.Drawing.Color.Transparent
        Me.lblModifiedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModifiedBy.Location = New System.Drawing.Point(124, 126)
        Me.lblModifiedBy.Name = "lblModifiedBy"
        Me.lblModifiedBy.Size = New System.Drawing.Size(87, 13)
        Me.lblModifiedBy.TabIndex = 40
        Me.lblModifiedBy.Text = "<Modified By>"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnFixTemplates)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 491)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(635, 35)
        Me.Panel2.TabIndex = 38
        '
        'btnFixTemplates
        '
        Me.btnFixTemplates.Location = New System.Drawing.Point(5, 6)
        Me.btnFixTemplates.Name = "btnFixTemplates"
        Me.btnFixTemplates.Size = New System.Drawing.Size(118, 23)
        Me.btnFixTemplates.TabIndex = 38
        Me.btnFixTemplates.Text = "Fix Templates"
        Me.btnFixTemplates.UseVisualStyleBackColor = True
        Me.btnFixTemplates.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(555, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 36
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
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(5, "page_white_find.png")
        Me.ImageList1.Images.SetKeyName(6, "page.png")
        Me.ImageList1.Images.SetKeyName(7, "page_error.png")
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(475, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 37
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.Filter = "Rich Text Documents (.rtf)|*.rtf|Word Documents (.doc, .docx)|*.doc;*.docx|Word T" & _
    "emplates (.dot, .dotx)|*.dot;*.dotx|All Documents (.rtf, .doc, .docx, .dot, .dotx" & _
    ")|*.rtf;*.doc;*.docx;*.dot;*.dotx"
        Me.ofd.Title = "Select Existing Rich Text Document, Word Document or Word Template"
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(0, 51)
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
        Me.splitMain.Panel2.Controls.Add(Me.Panel2)
        Me.splitMain.Panel2.Text = "Panel2"
        Me.splitMain.Size = New System.Drawing.Size(870, 526)
        Me.splitMain.SplitterPosition = 230
        Me.splitMain.TabIndex = 38
        Me.splitMain.Text = "SplitContainerControl1"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.tabMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(635, 491)
        Me.pnlMain.TabIndex = 54
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(2, 2)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpGeneralNew
        Me.tabMain.Size = New System.Drawing.Size(631, 487)
        Me.tabMain.TabIndex = 54
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneralNew, Me.tpParametersNew, Me.tpAssignmentsNew, Me.tpStatsNew})
        '
        'tpGeneralNew
        '
        Me.tpGeneralNew.Controls.Add(Me.chkDefaultWorkOrderTemplate)
        Me.tpGeneralNew.Controls.Add(Me.lblTemplateIDLabel)
        Me.tpGeneralNew.Controls.Add(Me.btnGlobalMailMatrixOverride)
        Me.tpGeneralNew.Controls.Add(Me.lblTemplateID)
        Me.tpGeneralNew.Controls.Add(Me.clstUsage)
        Me.tpGeneralNew.Controls.Add(Me.Label1)
        Me.tpGeneralNew.Controls.Add(Me.Label4)
        Me.tpGeneralNew.Controls.Add(Me.txtName)
        Me.tpGeneralNew.Controls.Add(Me.chkMailingMatrix)
        Me.tpGeneralNew.Name = "tpGeneralNew"
        Me.tpGeneralNew.Size = New System.Drawing.Size(625, 459)
        Me.tpGeneralNew.Text = "General"
        '
        'tpParametersNew
        '
        Me.tpParametersNew.Controls.Add(Me.splitFieldCodes)
        Me.tpParametersNew.Name = "tpParametersNew"
        Me.tpParametersNew.Size = New System.Drawing.Size(625, 459)
        Me.tpParametersNew.Text = "Field Code Parameters"
        '
        'splitFieldCodes
        '
        Me.splitFieldCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitFieldCodes.Location = New System.Drawing.Point(0, 0)
        Me.splitFieldCodes.Name = "splitFieldCodes"
        '
        'splitFieldCodes.Panel1
        '
        Me.splitFieldCodes.Panel1.Controls.Add(Me.lstTemplateFieldCodes)
        Me.splitFieldCodes.Panel1.Controls.Add(Me.PanelControl1)
        Me.splitFieldCodes.Panel1.Text = "Panel1"
        '
        'splitFieldCodes.Panel2
        '
        Me.splitFieldCodes.Panel2.Controls.Add(Me.chkAfter)
        Me.splitFieldCodes.Panel2.Controls.Add(Me.chkBefore)
        Me.splitFieldCodes.Panel2.Controls.Add(Me.txtBlankText)
        Me.splitFieldCodes.Panel2.Controls.Add(Me.pnlBefore)
        Me.splitFieldCodes.Panel2.Controls.Add(Me.chkIsBlank)
        Me.splitFieldCodes.Panel2.Controls.Add(Me.pnlAfter)
        Me.splitFieldCodes.Panel2.Controls.Add(Me.GroupBox1)
        Me.splitFieldCodes.Panel2.Text = "Panel2"
        Me.splitFieldCodes.Size = New System.Drawing.Size(625, 459)
        Me.splitFieldCodes.SplitterPosition = 166
        Me.splitFieldCodes.TabIndex = 0
        Me.splitFieldCodes.Text = "SplitContainerControl1"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lblFieldCodes)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(166, 24)
        Me.PanelControl1.TabIndex = 0
        '
        'lblFieldCodes
        '
        Me.lblFieldCodes.Location = New System.Drawing.Point(5, 5)
        Me.lblFieldCodes.Name = "lblFieldCodes"
        Me.lblFieldCodes.Size = New System.Drawing.Size(59, 13)
        Me.lblFieldCodes.TabIndex = 0
        Me.lblFieldCodes.Text = "Field Codes:"
        '
        'tpAssignmentsNew
        '
        Me.tpAssignmentsNew.Controls.Add(Me.pnlAssign)
        Me.tpAssignmentsNew.Controls.Add(Me.pnlFieldCodes)
        Me.tpAssignmentsNew.Controls.Add(Me.tsFieldCodeContainer)
        Me.tpAssignmentsNew.Name = "tpAssignmentsNew"
        Me.tpAssignmentsNew.Size = New System.Drawing.Size(625, 459)
        Me.tpAssignmentsNew.Text = "Assignments"
        '
        'pnlAssign
        '
        Me.pnlAssign.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAssign.Controls.Add(Me.tvAssign)
        Me.pnlAssign.Location = New System.Drawing.Point(3, 77)
        Me.pnlAssign.Name = "pnlAssign"
        Me.pnlAssign.Size = New System.Drawing.Size(545, 355)
        Me.pnlAssign.TabIndex = 6
        '
        'tsFieldCodeContainer
        '
        Me.tsFieldCodeContainer.CausesValidation = False
        Me.tsFieldCodeContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsFieldCodeContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsFieldCodeContainer.Manager = Me.barMain
        Me.tsFieldCodeContainer.Name = "tsFieldCodeContainer"
        Me.tsFieldCodeContainer.Size = New System.Drawing.Size(625, 29)
        Me.tsFieldCodeContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsFieldCode, Me.tsMain, Me.tsFM})
        Me.barMain.DockControls.Add(Me.BarDockControl5)
        Me.barMain.DockControls.Add(Me.BarDockControl6)
        Me.barMain.DockControls.Add(Me.BarDockControl7)
        Me.barMain.DockControls.Add(Me.BarDockControl8)
        Me.barMain.DockControls.Add(Me.tsFieldCodeContainer)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbExpandAllNew, Me.tsbCollapseAllNew, Me.tsbCopyNew, Me.tsbPasteNew, Me.tsbNewTemplate, Me.tsbSaveTemplate, Me.tsbDeleteTemplate, Me.tsbEditTemplate, Me.tsbLoadTemplate, Me.tsbLoadDifferentTemplate, Me.tsbLoadBlankTemplate, Me.tsbCopyThisTemplate, Me.tsbTemplateDemoData, Me.tsbTemplateDemoDataHighlightColor, Me.tsbColorNone, Me.tsbColorBlue, Me.tsbColorCyan, Me.tsbColorGreen, Me.tsbColorMagenta, Me.tsbColorRed, Me.tsbColorYellow, Me.tsbShowHideFieldCodeChooserNew, Me.tsbGroupByUsageNew, Me.tsbHighlightNone, Me.tsbHighlightBlue, Me.tsbHighlightCyan, Me.tsbHighlightGreen, Me.tsbHighlightMagenta, Me.tsbHighlightRed, Me.tsbHighlightYellow, Me.BarCheckItem7, Me.tsbFMFile, Me.tsbFMEdit, Me.tsbFMTools, Me.popFileNew, Me.popFileSave, Me.popFileClose, Me.popFilePrintFieldCodes, Me.popEditCopyAssignment, Me.popEditPasteAssignment, Me.popEditDemoData, Me.popEditDeleteTemplate, Me.popToolsClearLocalCopies, Me.popToolsCleanupTasks, Me.popPrintAllFieldCodes, Me.popPrintViolation, Me.popPrintMaintenance, Me.popPrintArchitectural, Me.popPrintMisc, Me.popPrintEscrow, Me.popPrintDelinquency, Me.popPrintReportCover})
        Me.barMain.MainMenu = Me.tsFM
        Me.barMain.MaxItemId = 55
        '
        'tsFieldCode
        '
        Me.tsFieldCode.BarName = "Tools"
        Me.tsFieldCode.DockCol = 0
        Me.tsFieldCode.DockRow = 0
        Me.tsFieldCode.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsFieldCode.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbExpandAllNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCollapseAllNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCopyNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPasteNew)})
        Me.tsFieldCode.OptionsBar.AllowQuickCustomization = False
        Me.tsFieldCode.OptionsBar.DisableCustomization = True
        Me.tsFieldCode.OptionsBar.DrawDragBorder = False
        Me.tsFieldCode.OptionsBar.UseWholeRow = True
        Me.tsFieldCode.StandaloneBarDockControl = Me.tsFieldCodeContainer
        Me.tsFieldCode.Text = "Tools"
        '
        'tsbExpandAllNew
        '
        Me.tsbExpandAllNew.Caption = "Expand All"
        Me.tsbExpandAllNew.Id = 0
        Me.tsbExpandAllNew.ImageOptions.ImageUri.Uri = "ZoomIn"
        Me.tsbExpandAllNew.Name = "tsbExpandAllNew"
        '
        'tsbCollapseAllNew
        '
        Me.tsbCollapseAllNew.Caption = "Collapse All"
        Me.tsbCollapseAllNew.Id = 1
        Me.tsbCollapseAllNew.ImageOptions.ImageUri.Uri = "ZoomOut"
        Me.tsbCollapseAllNew.Name = "tsbCollapseAllNew"
        '
        'tsbCopyNew
        '
        Me.tsbCopyNew.Caption = "Copy"
        Me.tsbCopyNew.Id = 2
        Me.tsbCopyNew.ImageOptions.ImageUri.Uri = "Copy"
        Me.tsbCopyNew.Name = "tsbCopyNew"
        '
        'tsbPasteNew
        '
        Me.tsbPasteNew.Caption = "Paste"
        Me.tsbPasteNew.Id = 3
        Me.tsbPasteNew.ImageOptions.ImageUri.Uri = "Paste"
        Me.tsbPasteNew.Name = "tsbPasteNew"
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools Main"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbGroupByUsageNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewTemplate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSaveTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditTemplate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLoadTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTemplateDemoData, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTemplateDemoDataHighlightColor), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowHideFieldCodeChooserNew, True)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableClose = True
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Tools"
        '
        'tsbGroupByUsageNew
        '
        Me.tsbGroupByUsageNew.Caption = "Group by Usage"
        Me.tsbGroupByUsageNew.Id = 24
        Me.tsbGroupByUsageNew.ImageOptions.ImageUri.Uri = "ListMultilevel"
        Me.tsbGroupByUsageNew.Name = "tsbGroupByUsageNew"
        '
        'tsbNewTemplate
        '
        Me.tsbNewTemplate.Caption = "New Template"
        Me.tsbNewTemplate.Id = 5
        Me.tsbNewTemplate.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewTemplate.Name = "tsbNewTemplate"
        '
        'tsbSaveTemplate
        '
        Me.tsbSaveTemplate.Caption = "Save Template"
        Me.tsbSaveTemplate.Id = 6
        Me.tsbSaveTemplate.ImageOptions.ImageUri.Uri = "Save"
        Me.tsbSaveTemplate.Name = "tsbSaveTemplate"
        '
        'tsbDeleteTemplate
        '
        Me.tsbDeleteTemplate.Caption = "Delete Template"
        Me.tsbDeleteTemplate.Id = 7
        Me.tsbDeleteTemplate.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteTemplate.Name = "tsbDeleteTemplate"
        '
        'tsbEditTemplate
        '
        Me.tsbEditTemplate.Caption = "Edit Template"
        Me.tsbEditTemplate.Id = 8
        Me.tsbEditTemplate.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditTemplate.Name = "tsbEditTemplate"
        '
        'tsbLoadTemplate
        '
        Me.tsbLoadTemplate.ActAsDropDown = True
        Me.tsbLoadTemplate.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsbLoadTemplate.Caption = "Load"
        Me.tsbLoadTemplate.DropDownControl = Me.popLoadTemplates
        Me.tsbLoadTemplate.Id = 9
        Me.tsbLoadTemplate.ImageOptions.ImageUri.Uri = "Customization"
        Me.tsbLoadTemplate.Name = "tsbLoadTemplate"
        '
        'popLoadTemplates
        '
        Me.popLoadTemplates.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLoadDifferentTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLoadBlankTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCopyThisTemplate, True)})
        Me.popLoadTemplates.Manager = Me.barMain
        Me.popLoadTemplates.Name = "popLoadTemplates"
        '
        'tsbLoadDifferentTemplate
        '
        Me.tsbLoadDifferentTemplate.Caption = "Load a Different Template"
        Me.tsbLoadDifferentTemplate.Id = 10
        Me.tsbLoadDifferentTemplate.Name = "tsbLoadDifferentTemplate"
        '
        'tsbLoadBlankTemplate
        '
        Me.tsbLoadBlankTemplate.Caption = "Load a Blank Template"
        Me.tsbLoadBlankTemplate.Id = 11
        Me.tsbLoadBlankTemplate.Name = "tsbLoadBlankTemplate"
        '
        'tsbCopyThisTemplate
        '
        Me.tsbCopyThisTemplate.Caption = "Copy this Template"
        Me.tsbCopyThisTemplate.Id = 12
        Me.tsbCopyThisTemplate.Name = "tsbCopyThisTemplate"
        '
        'tsbTemplateDemoData
        '
        Me.tsbTemplateDemoData.Caption = "Demo Data"
        Me.tsbTemplateDemoData.Id = 13
        Me.tsbTemplateDemoData.ImageOptions.ImageUri.Uri = "ListBullets"
        Me.tsbTemplateDemoData.Name = "tsbTemplateDemoData"
        '
        'tsbTemplateDemoDataHighlightColor
        '
        Me.tsbTemplateDemoDataHighlightColor.ActAsDropDown = True
        Me.tsbTemplateDemoDataHighlightColor.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsbTemplateDemoDataHighlightColor.Caption = "Demo Data Highlight Color"
        Me.tsbTemplateDemoDataHighlightColor.DropDownControl = Me.popHighlightColors
        Me.tsbTemplateDemoDataHighlightColor.Id = 14
        Me.tsbTemplateDemoDataHighlightColor.ImageOptions.Image = CType(resources.GetObject("tsbTemplateDemoDataHighlightColor.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbTemplateDemoDataHighlightColor.ItemAppearance.Normal.Options.UseImage = True
        Me.tsbTemplateDemoDataHighlightColor.Name = "tsbTemplateDemoDataHighlightColor"
        '
        'popHighlightColors
        '
        Me.popHighlightColors.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightNone), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightBlue), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightCyan), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightGreen), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightMagenta), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightRed), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHighlightYellow)})
        Me.popHighlightColors.Manager = Me.barMain
        Me.popHighlightColors.Name = "popHighlightColors"
        '
        'tsbHighlightNone
        '
        Me.tsbHighlightNone.Caption = "None"
        Me.tsbHighlightNone.Id = 25
        Me.tsbHighlightNone.ImageOptions.Image = CType(resources.GetObject("tsbHighlightNone.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightNone.Name = "tsbHighlightNone"
        Me.tsbHighlightNone.Tag = "0"
        '
        'tsbHighlightBlue
        '
        Me.tsbHighlightBlue.Caption = "Blue"
        Me.tsbHighlightBlue.Id = 26
        Me.tsbHighlightBlue.ImageOptions.Image = CType(resources.GetObject("tsbHighlightBlue.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightBlue.Name = "tsbHighlightBlue"
        Me.tsbHighlightBlue.Tag = "2"
        '
        'tsbHighlightCyan
        '
        Me.tsbHighlightCyan.Caption = "Cyan"
        Me.tsbHighlightCyan.Id = 27
        Me.tsbHighlightCyan.ImageOptions.Image = CType(resources.GetObject("tsbHighlightCyan.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightCyan.Name = "tsbHighlightCyan"
        Me.tsbHighlightCyan.Tag = "3"
        '
        'tsbHighlightGreen
        '
        Me.tsbHighlightGreen.Caption = "Green"
        Me.tsbHighlightGreen.Id = 28
        Me.tsbHighlightGreen.ImageOptions.Image = CType(resources.GetObject("tsbHighlightGreen.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightGreen.Name = "tsbHighlightGreen"
        Me.tsbHighlightGreen.Tag = "4"
        '
        'tsbHighlightMagenta
        '
        Me.tsbHighlightMagenta.Caption = "Magenta"
        Me.tsbHighlightMagenta.Id = 29
        Me.tsbHighlightMagenta.ImageOptions.Image = CType(resources.GetObject("tsbHighlightMagenta.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightMagenta.Name = "tsbHighlightMagenta"
        Me.tsbHighlightMagenta.Tag = "5"
        '
        'tsbHighlightRed
        '
        Me.tsbHighlightRed.Caption = "Red"
        Me.tsbHighlightRed.Id = 30
        Me.tsbHighlightRed.ImageOptions.Image = CType(resources.GetObject("tsbHighlightRed.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightRed.Name = "tsbHighlightRed"
        Me.tsbHighlightRed.Tag = "6"
        '
        'tsbHighlightYellow
        '
        Me.tsbHighlightYellow.Caption = "Yellow"
        Me.tsbHighlightYellow.Id = 31
        Me.tsbHighlightYellow.ImageOptions.Image = CType(resources.GetObject("tsbHighlightYellow.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHighlightYellow.Name = "tsbHighlightYellow"
        Me.tsbHighlightYellow.Tag = "7"
        '
        'tsbShowHideFieldCodeChooserNew
        '
        Me.tsbShowHideFieldCodeChooserNew.Caption = "Show Field Code Chooser"
        Me.tsbShowHideFieldCodeChooserNew.Id = 22
        Me.tsbShowHideFieldCodeChooserNew.ImageOptions.ImageUri.Uri = "CustomizeGrid"
        Me.tsbShowHideFieldCodeChooserNew.Name = "tsbShowHideFieldCodeChooserNew"
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsMainContainer.Location = New System.Drawing.Point(0, 22)
        Me.tsMainContainer.Manager = Me.barMain
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(870, 29)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'tsFM
        '
        Me.tsFM.BarName = "File Menu"
        Me.tsFM.DockCol = 0
        Me.tsFM.DockRow = 0
        Me.tsFM.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsFM.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbFMFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbFMEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbFMTools)})
        Me.tsFM.OptionsBar.AllowQuickCustomization = False
        Me.tsFM.OptionsBar.DisableClose = True
        Me.tsFM.OptionsBar.DisableCustomization = True
        Me.tsFM.OptionsBar.DrawDragBorder = False
        Me.tsFM.OptionsBar.MultiLine = True
        Me.tsFM.OptionsBar.UseWholeRow = True
        Me.tsFM.Text = "Custom 4"
        '
        'tsbFMFile
        '
        Me.tsbFMFile.ActAsDropDown = True
        Me.tsbFMFile.AllowDrawArrow = False
        Me.tsbFMFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsbFMFile.Caption = "File"
        Me.tsbFMFile.DropDownControl = Me.popFile
        Me.tsbFMFile.Id = 33
        Me.tsbFMFile.Name = "tsbFMFile"
        '
        'popFile
        '
        Me.popFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFileNew), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.popFilePrintFieldCodes), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileClose, True)})
        Me.popFile.Manager = Me.barMain
        Me.popFile.Name = "popFile"
        '
        'popFileNew
        '
        Me.popFileNew.Caption = "New"
        Me.popFileNew.Id = 36
        Me.popFileNew.Name = "popFileNew"
        '
        'popFileSave
        '
        Me.popFileSave.Caption = "Save"
        Me.popFileSave.Id = 37
        Me.popFileSave.Name = "popFileSave"
        '
        'popFilePrintFieldCodes
        '
        Me.popFilePrintFieldCodes.Caption = "Print Field Codes"
        Me.popFilePrintFieldCodes.Id = 40
        Me.popFilePrintFieldCodes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintAllFieldCodes), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintViolation), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintMaintenance), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintArchitectural), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintMisc), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintEscrow), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintDelinquency), New DevExpress.XtraBars.LinkPersistInfo(Me.popPrintReportCover)})
        Me.popFilePrintFieldCodes.Name = "popFilePrintFieldCodes"
        '
        'popPrintAllFieldCodes
        '
        Me.popPrintAllFieldCodes.Caption = "All Field Codes"
        Me.popPrintAllFieldCodes.Id = 47
        Me.popPrintAllFieldCodes.Name = "popPrintAllFieldCodes"
        '
        'popPrintViolation
        '
        Me.popPrintViolation.Caption = "Violation Field Codes"
        Me.popPrintViolation.Id = 48
        Me.popPrintViolation.Name = "popPrintViolation"
        '
        'popPrintMaintenance
        '
        Me.popPrintMaintenance.Caption = "Maintenance Field Codes"
        Me.popPrintMaintenance.Id = 49
        Me.popPrintMaintenance.Name = "popPrintMaintenance"
        '
        'popPrintArchitectural
        '
        Me.popPrintArchitectural.Caption = "Architectural Field Codes"
        Me.popPrintArchitectural.Id = 50
        Me.popPrintArchitectural.Name = "popPrintArchitectural"
        '
        'popPrintMisc
        '
        Me.popPrintMisc.Caption = "MIscellaneous Field Codes"
        Me.popPrintMisc.Id = 51
        Me.popPrintMisc.Name = "popPrintMisc"
        '
        'popPrintEscrow
        '
        Me.popPrintEscrow.Caption = "Escrow Documents Field Codes"
        Me.popPrintEscrow.Id = 52
        Me.popPrintEscrow.Name = "popPrintEscrow"
        '
        'popPrintDelinquency
        '
        Me.popPrintDelinquency.Caption = "Delinquency Field Codes"
        Me.popPrintDelinquency.Id = 53
        Me.popPrintDelinquency.Name = "popPrintDelinquency"
        '
        'popPrintReportCover
        '
        Me.popPrintReportCover.Caption = "Report Cover Sheet Field Codes"
        Me.popPrintReportCover.Id = 54
        Me.popPrintReportCover.Name = "popPrintReportCover"
        '
        'popFileClose
        '
        Me.popFileClose.Caption = "Close"
        Me.popFileClose.Id = 39
        Me.popFileClose.Name = "popFileClose"
        '
        'tsbFMEdit
        '
        Me.tsbFMEdit.ActAsDropDown = True
        Me.tsbFMEdit.AllowDrawArrow = False
        Me.tsbFMEdit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsbFMEdit.Caption = "Edit"
        Me.tsbFMEdit.DropDownControl = Me.popEdit
        Me.tsbFMEdit.Id = 34
        Me.tsbFMEdit.Name = "tsbFMEdit"
        '
        'popEdit
        '
        Me.popEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popEditCopyAssignment), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditPasteAssignment), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditDemoData, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditDeleteTemplate)})
        Me.popEdit.Manager = Me.barMain
        Me.popEdit.Name = "popEdit"
        '
        'popEditCopyAssignment
        '
        Me.popEditCopyAssignment.Caption = "Copy Assignment"
        Me.popEditCopyAssignment.Id = 41
        Me.popEditCopyAssignment.Name = "popEditCopyAssignment"
        '
        'popEditPasteAssignment
        '
        Me.popEditPasteAssignment.Caption = "Paste Assignment"
        Me.popEditPasteAssignment.Id = 42
        Me.popEditPasteAssignment.Name = "popEditPasteAssignment"
        '
        'popEditDemoData
        '
        Me.popEditDemoData.Caption = "Edit Demo Data"
        Me.popEditDemoData.Id = 43
        Me.popEditDemoData.Name = "popEditDemoData"
        '
        'popEditDeleteTemplate
        '
        Me.popEditDeleteTemplate.Caption = "Delete Template"
        Me.popEditDeleteTemplate.Id = 44
        Me.popEditDeleteTemplate.Name = "popEditDeleteTemplate"
        '
        'tsbFMTools
        '
        Me.tsbFMTools.ActAsDropDown = True
        Me.tsbFMTools.AllowDrawArrow = False
        Me.tsbFMTools.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsbFMTools.Caption = "Tools"
        Me.tsbFMTools.DropDownControl = Me.popTools
        Me.tsbFMTools.Id = 35
        Me.tsbFMTools.Name = "tsbFMTools"
        '
        'popTools
        '
        Me.popTools.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popToolsClearLocalCopies), New DevExpress.XtraBars.LinkPersistInfo(Me.popToolsCleanupTasks)})
        Me.popTools.Manager = Me.barMain
        Me.popTools.Name = "popTools"
        '
        'popToolsClearLocalCopies
        '
        Me.popToolsClearLocalCopies.Caption = "Clear Local Template Copies"
        Me.popToolsClearLocalCopies.Id = 45
        Me.popToolsClearLocalCopies.Name = "popToolsClearLocalCopies"
        '
        'popToolsCleanupTasks
        '
        Me.popToolsCleanupTasks.Caption = "Cleanup Orphaned Microsoft Word Tasks"
        Me.popToolsCleanupTasks.Id = 46
        Me.popToolsCleanupTasks.Name = "popToolsCleanupTasks"
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Me.barMain
        Me.BarDockControl5.Size = New System.Drawing.Size(870, 22)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 577)
        Me.BarDockControl6.Manager = Me.barMain
        Me.BarDockControl6.Size = New System.Drawing.Size(870, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 22)
        Me.BarDockControl7.Manager = Me.barMain
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 555)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(870, 22)
        Me.BarDockControl8.Manager = Me.barMain
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 555)
        '
        'tsbColorNone
        '
        Me.tsbColorNone.Caption = "None"
        Me.tsbColorNone.Id = 15
        Me.tsbColorNone.ImageOptions.Image = CType(resources.GetObject("tsbColorNone.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorNone.ItemAppearance.Normal.Options.UseImage = True
        Me.tsbColorNone.Name = "tsbColorNone"
        Me.tsbColorNone.Tag = "0"
        '
        'tsbColorBlue
        '
        Me.tsbColorBlue.Caption = "Blue"
        Me.tsbColorBlue.Id = 16
        Me.tsbColorBlue.ImageOptions.Image = CType(resources.GetObject("tsbColorBlue.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorBlue.Name = "tsbColorBlue"
        Me.tsbColorBlue.Tag = "2"
        '
        'tsbColorCyan
        '
        Me.tsbColorCyan.Caption = "Cyan"
        Me.tsbColorCyan.Id = 17
        Me.tsbColorCyan.ImageOptions.Image = CType(resources.GetObject("tsbColorCyan.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorCyan.Name = "tsbColorCyan"
        Me.tsbColorCyan.Tag = "3"
        '
        'tsbColorGreen
        '
        Me.tsbColorGreen.Caption = "Green"
        Me.tsbColorGreen.Id = 18
        Me.tsbColorGreen.ImageOptions.Image = CType(resources.GetObject("tsbColorGreen.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorGreen.Name = "tsbColorGreen"
        Me.tsbColorGreen.Tag = "4"
        '
        'tsbColorMagenta
        '
        Me.tsbColorMagenta.Caption = "Magenta"
        Me.tsbColorMagenta.Id = 19
        Me.tsbColorMagenta.ImageOptions.Image = CType(resources.GetObject("tsbColorMagenta.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorMagenta.Name = "tsbColorMagenta"
        Me.tsbColorMagenta.Tag = "5"
        '
        'tsbColorRed
        '
        Me.tsbColorRed.Caption = "Red"
        Me.tsbColorRed.Id = 20
        Me.tsbColorRed.ImageOptions.Image = CType(resources.GetObject("tsbColorRed.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorRed.Name = "tsbColorRed"
        Me.tsbColorRed.Tag = "6"
        '
        'tsbColorYellow
        '
        Me.tsbColorYellow.Caption = "Yellow"
        Me.tsbColorYellow.Id = 21
        Me.tsbColorYellow.ImageOptions.Image = CType(resources.GetObject("tsbColorYellow.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbColorYellow.Name = "tsbColorYellow"
        Me.tsbColorYellow.Tag = "7"
        '
        'BarCheckItem7
        '
        Me.BarCheckItem7.Caption = "BarCheckItem7"
        Me.BarCheckItem7.Id = 32
        Me.BarCheckItem7.Name = "BarCheckItem7"
        '
        'tpStatsNew
        '
        Me.tpStatsNew.Controls.Add(Me.Label13)
        Me.tpStatsNew.Controls.Add(Me.lblVersion)
        Me.tpStatsNew.Controls.Add(Me.lblModifiedBy)
        Me.tpStatsNew.Controls.Add(Me.Label3)
        Me.tpStatsNew.Controls.Add(Me.Label12)
        Me.tpStatsNew.Controls.Add(Me.Label5)
        Me.tpStatsNew.Controls.Add(Me.Label8)
        Me.tpStatsNew.Controls.Add(Me.lblDateCreated)
        Me.tpStatsNew.Controls.Add(Me.lblSystemFilename)
        Me.tpStatsNew.Controls.Add(Me.lblLastUsed)
        Me.tpStatsNew.Controls.Add(Me.lblLastModified)
        Me.tpStatsNew.Controls.Add(Me.Label6)
        Me.tpStatsNew.Controls.Add(Me.Label10)
        Me.tpStatsNew.Controls.Add(Me.lblNumLetters)
        Me.tpStatsNew.Controls.Add(Me.Label14)
        Me.tpStatsNew.Controls.Add(Me.lblCreatedBy)
        Me.tpStatsNew.Name = "tpStatsNew"
        Me.tpStatsNew.Size = New System.Drawing.Size(625, 459)
        Me.tpStatsNew.Text = "Stats"
        '
        'bwFixTemplates
        '
        Me.bwFixTemplates.WorkerReportsProgress = True
        Me.bwFixTemplates.WorkerSupportsCancellation = True
        '
        'frmTemplatesCE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 577)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.tsMainContainer)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl6)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTemplatesCE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Caliber Templates"
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmTemplates.ResumeLayout(False)
        CType(Me.chkDefaultWorkOrderTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultWorkOrderTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGlobalMailMatrixOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailingMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailingMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstTemplateFieldCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAfter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBlankText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsBlank.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsBlank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nItemCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nMaxWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nMaxHeight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAfter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAfter.ResumeLayout(False)
        CType(Me.chkCRAfterSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCRAfterSuffix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSuffix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCRBeforeSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCRBeforeSuffix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBefore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBefore.ResumeLayout(False)
        CType(Me.chkCRAfterPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCRAfterPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCRBeforePrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCRBeforePrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvAssign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFieldCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFieldCodes.ResumeLayout(False)
        Me.pnlFieldCodes.PerformLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpGeneralNew.ResumeLayout(False)
        Me.tpGeneralNew.PerformLayout()
        Me.tpParametersNew.ResumeLayout(False)
        CType(Me.splitFieldCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitFieldCodes.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.tpAssignmentsNew.ResumeLayout(False)
        CType(Me.pnlAssign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAssign.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popLoadTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popHighlightColors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popTools, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpStatsNew.ResumeLayout(False)
        Me.tpStatsNew.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
