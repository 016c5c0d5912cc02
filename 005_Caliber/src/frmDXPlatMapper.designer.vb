Partial Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXPlatMapper))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbDrawingStyle = New DevExpress.XtraBars.BarSubItem()
        Me.tsbPoints = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbRectangle = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbCircle = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbPointer = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbLinkedMode = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbDoubleClickMode = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbLinkUnbound = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbStart = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEnd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbUndo = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbImage = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCancel = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbClose = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuFileImportPlatData = New DevExpress.XtraBars.BarSubItem()
        Me.mnuFileExportPlatData = New DevExpress.XtraBars.BarSubItem()
        Me.mnuFilePrint = New DevExpress.XtraBars.BarSubItem()
        Me.mnuFileSave = New DevExpress.XtraBars.BarSubItem()
        Me.mnuFileClose = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditUndoLastPoint = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditEditSelectedMapping = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditDeleteSelectedMapping = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditDeleteAllMappings = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditCancelEdits = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditDrawingStyle = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditPoints = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuEditRectangle = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuEditCircle = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuEditLinkedMode = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuEditDoubleClickMode = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuEditStartMapping = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditEndMapping = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditSetCalibrationPoints = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditPoint1 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditPoint2 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEditPointsCancel = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuImageImportPlatImage = New DevExpress.XtraBars.BarSubItem()
        Me.mnuImageResize = New DevExpress.XtraBars.BarSubItem()
        Me.mnuImageRemovePlatImage = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuViewImage = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuViewMappings = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuViewOutline = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuViewText = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuViewSaveCurrentViewAsImage = New DevExpress.XtraBars.BarSubItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.mnuSelectorMappingType = New DevExpress.XtraBars.BarSubItem()
        Me.mnuSelectorMappingTypeUnit = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorMappingTypeCommonArea = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorMappingTypeAsset = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorMappingTypeSubGroup = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorSortBy = New DevExpress.XtraBars.BarSubItem()
        Me.mnuSelectorSortByLotNumber = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorSortByAddress = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorSortByAddressShowUnitNumberFirst = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSelectorSortByUnitNumber = New DevExpress.XtraBars.BarCheckItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSubItem17 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem18 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem19 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem20 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem35 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem36 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem37 = New DevExpress.XtraBars.BarSubItem()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pnlMain = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pbMain = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuStartMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEndMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoLastPointToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnlinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DoubleclickModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem1, Me.BarSubItem2, Me.BarSubItem3, Me.BarSubItem4, Me.tsbDrawingStyle, Me.tsbPointer, Me.tsbLinkedMode, Me.tsbDoubleClickMode, Me.tsbLinkUnbound, Me.tsbStart, Me.tsbEnd, Me.tsbEdit, Me.tsbUndo, Me.tsbDelete, Me.tsbImage, Me.tsbSave, Me.tsbCancel, Me.tsbClose, Me.mnuFileImportPlatData, Me.mnuFileExportPlatData, Me.mnuFilePrint, Me.mnuFileSave, Me.mnuFileClose, Me.mnuEditUndoLastPoint, Me.mnuEditEditSelectedMapping, Me.mnuEditDeleteSelectedMapping, Me.mnuEditDeleteAllMappings, Me.mnuEditCancelEdits, Me.mnuEditDrawingStyle, Me.BarSubItem17, Me.BarSubItem18, Me.BarSubItem19, Me.mnuEditLinkedMode, Me.BarSubItem20, Me.mnuEditDoubleClickMode, Me.mnuEditStartMapping, Me.mnuEditEndMapping, Me.mnuEditSetCalibrationPoints, Me.mnuEditPoint1, Me.mnuEditPoint2, Me.mnuEditPointsCancel, Me.mnuImageImportPlatImage, Me.mnuImageResize, Me.mnuImageRemovePlatImage, Me.mnuViewImage, Me.mnuViewMappings, Me.mnuViewOutline, Me.mnuViewText, Me.mnuViewSaveCurrentViewAsImage, Me.BarSubItem35, Me.BarSubItem36, Me.BarSubItem37, Me.tsbPoints, Me.tsbRectangle, Me.tsbCircle, Me.mnuEditPoints, Me.mnuEditRectangle, Me.mnuEditCircle, Me.mnuSelectorMappingType, Me.mnuSelectorSortBy, Me.mnuSelectorMappingTypeUnit, Me.mnuSelectorMappingTypeCommonArea, Me.mnuSelectorMappingTypeAsset, Me.mnuSelectorMappingTypeSubGroup, Me.mnuSelectorSortByLotNumber, Me.mnuSelectorSortByAddress, Me.mnuSelectorSortByAddressShowUnitNumberFirst, Me.mnuSelectorSortByUnitNumber})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 68
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDrawingStyle), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPointer), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLinkedMode), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDoubleClickMode), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLinkUnbound), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbStart, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEnd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbUndo), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbImage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCancel), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbClose)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbDrawingStyle
        '
        Me.tsbDrawingStyle.Caption = "Drawing Style"
        Me.tsbDrawingStyle.Id = 4
        Me.tsbDrawingStyle.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPoints), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRectangle), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCircle)})
        Me.tsbDrawingStyle.Name = "tsbDrawingStyle"
        '
        'tsbPoints
        '
        Me.tsbPoints.BindableChecked = True
        Me.tsbPoints.Caption = "Points (normal)"
        Me.tsbPoints.Checked = True
        Me.tsbPoints.Id = 52
        Me.tsbPoints.Name = "tsbPoints"
        '
        'tsbRectangle
        '
        Me.tsbRectangle.Caption = "Rectangle"
        Me.tsbRectangle.Id = 53
        Me.tsbRectangle.Name = "tsbRectangle"
        '
        'tsbCircle
        '
        Me.tsbCircle.Caption = "Circle"
        Me.tsbCircle.Id = 54
        Me.tsbCircle.Name = "tsbCircle"
        '
        'tsbPointer
        '
        Me.tsbPointer.Caption = "Pointer"
        Me.tsbPointer.Glyph = CType(resources.GetObject("tsbPointer.Glyph"), System.Drawing.Image)
        Me.tsbPointer.Id = 5
        Me.tsbPointer.LargeGlyph = CType(resources.GetObject("tsbPointer.LargeGlyph"), System.Drawing.Image)
        Me.tsbPointer.Name = "tsbPointer"
        '
        'tsbLinkedMode
        '
        Me.tsbLinkedMode.BindableChecked = True
        Me.tsbLinkedMode.Caption = "Linked Mode"
        Me.tsbLinkedMode.Checked = True
        Me.tsbLinkedMode.Glyph = CType(resources.GetObject("tsbLinkedMode.Glyph"), System.Drawing.Image)
        Me.tsbLinkedMode.Id = 6
        Me.tsbLinkedMode.Name = "tsbLinkedMode"
        '
        'tsbDoubleClickMode
        '
        Me.tsbDoubleClickMode.Caption = "Double-click Mode"
        Me.tsbDoubleClickMode.Glyph = CType(resources.GetObject("tsbDoubleClickMode.Glyph"), System.Drawing.Image)
        Me.tsbDoubleClickMode.Id = 7
        Me.tsbDoubleClickMode.Name = "tsbDoubleClickMode"
        '
        'tsbLinkUnbound
        '
        Me.tsbLinkUnbound.Caption = "Link Unbound Mappings"
        Me.tsbLinkUnbound.Glyph = CType(resources.GetObject("tsbLinkUnbound.Glyph"), System.Drawing.Image)
        Me.tsbLinkUnbound.Id = 8
        Me.tsbLinkUnbound.Name = "tsbLinkUnbound"
        '
        'tsbStart
        '
        Me.tsbStart.Caption = "Start Mapping"
        Me.tsbStart.Glyph = CType(resources.GetObject("tsbStart.Glyph"), System.Drawing.Image)
        Me.tsbStart.Id = 9
        Me.tsbStart.LargeGlyph = CType(resources.GetObject("tsbStart.LargeGlyph"), System.Drawing.Image)
        Me.tsbStart.Name = "tsbStart"
        '
        'tsbEnd
        '
        Me.tsbEnd.Caption = "End Mapping"
        Me.tsbEnd.Enabled = False
        Me.tsbEnd.Glyph = CType(resources.GetObject("tsbEnd.Glyph"), System.Drawing.Image)
        Me.tsbEnd.Id = 10
        Me.tsbEnd.LargeGlyph = CType(resources.GetObject("tsbEnd.LargeGlyph"), System.Drawing.Image)
        Me.tsbEnd.Name = "tsbEnd"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Selected Mapping"
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Glyph = CType(resources.GetObject("tsbEdit.Glyph"), System.Drawing.Image)
        Me.tsbEdit.Id = 11
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbUndo
        '
        Me.tsbUndo.Caption = "Undo Last Point"
        Me.tsbUndo.Enabled = False
        Me.tsbUndo.Glyph = CType(resources.GetObject("tsbUndo.Glyph"), System.Drawing.Image)
        Me.tsbUndo.Id = 12
        Me.tsbUndo.LargeGlyph = CType(resources.GetObject("tsbUndo.LargeGlyph"), System.Drawing.Image)
        Me.tsbUndo.Name = "tsbUndo"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Mapping"
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 13
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbImage
        '
        Me.tsbImage.Caption = "Import Plat Image"
        Me.tsbImage.Glyph = CType(resources.GetObject("tsbImage.Glyph"), System.Drawing.Image)
        Me.tsbImage.Id = 14
        Me.tsbImage.Name = "tsbImage"
        '
        'tsbSave
        '
        Me.tsbSave.Caption = "Save Changes"
        Me.tsbSave.Enabled = False
        Me.tsbSave.Glyph = CType(resources.GetObject("tsbSave.Glyph"), System.Drawing.Image)
        Me.tsbSave.Id = 15
        Me.tsbSave.LargeGlyph = CType(resources.GetObject("tsbSave.LargeGlyph"), System.Drawing.Image)
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbCancel
        '
        Me.tsbCancel.Caption = "Cancel Changes"
        Me.tsbCancel.Enabled = False
        Me.tsbCancel.Glyph = CType(resources.GetObject("tsbCancel.Glyph"), System.Drawing.Image)
        Me.tsbCancel.Id = 16
        Me.tsbCancel.LargeGlyph = CType(resources.GetObject("tsbCancel.LargeGlyph"), System.Drawing.Image)
        Me.tsbCancel.Name = "tsbCancel"
        '
        'tsbClose
        '
        Me.tsbClose.Caption = "Close"
        Me.tsbClose.Glyph = CType(resources.GetObject("tsbClose.Glyph"), System.Drawing.Image)
        Me.tsbClose.Id = 17
        Me.tsbClose.Name = "tsbClose"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem1.Caption = "File"
        Me.BarSubItem1.Id = 0
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFileImportPlatData), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFileExportPlatData), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilePrint), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFileClose)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'mnuFileImportPlatData
        '
        Me.mnuFileImportPlatData.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuFileImportPlatData.Caption = "Import Plat Data"
        Me.mnuFileImportPlatData.Id = 18
        Me.mnuFileImportPlatData.Name = "mnuFileImportPlatData"
        Me.mnuFileImportPlatData.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnuFileExportPlatData
        '
        Me.mnuFileExportPlatData.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuFileExportPlatData.Caption = "Export Plat Data"
        Me.mnuFileExportPlatData.Id = 19
        Me.mnuFileExportPlatData.Name = "mnuFileExportPlatData"
        Me.mnuFileExportPlatData.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuFilePrint.Caption = "Print"
        Me.mnuFilePrint.Id = 20
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnuFileSave
        '
        Me.mnuFileSave.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuFileSave.Caption = "Save"
        Me.mnuFileSave.Id = 21
        Me.mnuFileSave.Name = "mnuFileSave"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuFileClose.Caption = "Close"
        Me.mnuFileClose.Id = 22
        Me.mnuFileClose.Name = "mnuFileClose"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem2.Caption = "Edit"
        Me.BarSubItem2.Id = 1
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditUndoLastPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditEditSelectedMapping), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditDeleteSelectedMapping), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditDeleteAllMappings), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditCancelEdits), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditDrawingStyle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditLinkedMode), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditDoubleClickMode), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditStartMapping, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditEndMapping), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditSetCalibrationPoints, True)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'mnuEditUndoLastPoint
        '
        Me.mnuEditUndoLastPoint.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditUndoLastPoint.Caption = "Undo Last Point"
        Me.mnuEditUndoLastPoint.Enabled = False
        Me.mnuEditUndoLastPoint.Id = 23
        Me.mnuEditUndoLastPoint.Name = "mnuEditUndoLastPoint"
        '
        'mnuEditEditSelectedMapping
        '
        Me.mnuEditEditSelectedMapping.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditEditSelectedMapping.Caption = "Edit Selected Mapping"
        Me.mnuEditEditSelectedMapping.Enabled = False
        Me.mnuEditEditSelectedMapping.Id = 24
        Me.mnuEditEditSelectedMapping.Name = "mnuEditEditSelectedMapping"
        '
        'mnuEditDeleteSelectedMapping
        '
        Me.mnuEditDeleteSelectedMapping.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditDeleteSelectedMapping.Caption = "Delete Selected Mapping"
        Me.mnuEditDeleteSelectedMapping.Enabled = False
        Me.mnuEditDeleteSelectedMapping.Id = 25
        Me.mnuEditDeleteSelectedMapping.Name = "mnuEditDeleteSelectedMapping"
        '
        'mnuEditDeleteAllMappings
        '
        Me.mnuEditDeleteAllMappings.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditDeleteAllMappings.Caption = "Delete All Mappings"
        Me.mnuEditDeleteAllMappings.Id = 26
        Me.mnuEditDeleteAllMappings.Name = "mnuEditDeleteAllMappings"
        '
        'mnuEditCancelEdits
        '
        Me.mnuEditCancelEdits.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditCancelEdits.Caption = "Cancel Edits"
        Me.mnuEditCancelEdits.Enabled = False
        Me.mnuEditCancelEdits.Id = 27
        Me.mnuEditCancelEdits.Name = "mnuEditCancelEdits"
        '
        'mnuEditDrawingStyle
        '
        Me.mnuEditDrawingStyle.Caption = "Drawing Style"
        Me.mnuEditDrawingStyle.Id = 28
        Me.mnuEditDrawingStyle.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditPoints), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditRectangle), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditCircle)})
        Me.mnuEditDrawingStyle.Name = "mnuEditDrawingStyle"
        '
        'mnuEditPoints
        '
        Me.mnuEditPoints.BindableChecked = True
        Me.mnuEditPoints.Caption = "Points (normal)"
        Me.mnuEditPoints.Checked = True
        Me.mnuEditPoints.Id = 55
        Me.mnuEditPoints.Name = "mnuEditPoints"
        '
        'mnuEditRectangle
        '
        Me.mnuEditRectangle.Caption = "Rectangle"
        Me.mnuEditRectangle.Id = 56
        Me.mnuEditRectangle.Name = "mnuEditRectangle"
        '
        'mnuEditCircle
        '
        Me.mnuEditCircle.Caption = "Circle"
        Me.mnuEditCircle.Id = 57
        Me.mnuEditCircle.Name = "mnuEditCircle"
        '
        'mnuEditLinkedMode
        '
        Me.mnuEditLinkedMode.BindableChecked = True
        Me.mnuEditLinkedMode.Caption = "Linked Mode"
        Me.mnuEditLinkedMode.Checked = True
        Me.mnuEditLinkedMode.Id = 32
        Me.mnuEditLinkedMode.Name = "mnuEditLinkedMode"
        '
        'mnuEditDoubleClickMode
        '
        Me.mnuEditDoubleClickMode.Caption = "Double-click Mode"
        Me.mnuEditDoubleClickMode.Id = 34
        Me.mnuEditDoubleClickMode.Name = "mnuEditDoubleClickMode"
        '
        'mnuEditStartMapping
        '
        Me.mnuEditStartMapping.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditStartMapping.Caption = "Start Mapping"
        Me.mnuEditStartMapping.Id = 35
        Me.mnuEditStartMapping.Name = "mnuEditStartMapping"
        '
        'mnuEditEndMapping
        '
        Me.mnuEditEndMapping.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditEndMapping.Caption = "End Mapping"
        Me.mnuEditEndMapping.Enabled = False
        Me.mnuEditEndMapping.Id = 36
        Me.mnuEditEndMapping.Name = "mnuEditEndMapping"
        '
        'mnuEditSetCalibrationPoints
        '
        Me.mnuEditSetCalibrationPoints.Caption = "Set Calibration Points"
        Me.mnuEditSetCalibrationPoints.Id = 37
        Me.mnuEditSetCalibrationPoints.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditPoint1), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditPoint2), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditPointsCancel, True)})
        Me.mnuEditSetCalibrationPoints.Name = "mnuEditSetCalibrationPoints"
        '
        'mnuEditPoint1
        '
        Me.mnuEditPoint1.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditPoint1.Caption = "Point 1"
        Me.mnuEditPoint1.Id = 38
        Me.mnuEditPoint1.Name = "mnuEditPoint1"
        '
        'mnuEditPoint2
        '
        Me.mnuEditPoint2.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditPoint2.Caption = "Point 2"
        Me.mnuEditPoint2.Id = 39
        Me.mnuEditPoint2.Name = "mnuEditPoint2"
        '
        'mnuEditPointsCancel
        '
        Me.mnuEditPointsCancel.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuEditPointsCancel.Caption = "Cancel"
        Me.mnuEditPointsCancel.Id = 40
        Me.mnuEditPointsCancel.Name = "mnuEditPointsCancel"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem3.Caption = "Image"
        Me.BarSubItem3.Id = 2
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuImageImportPlatImage), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuImageResize), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuImageRemovePlatImage, True)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'mnuImageImportPlatImage
        '
        Me.mnuImageImportPlatImage.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuImageImportPlatImage.Caption = "Import Plat Image"
        Me.mnuImageImportPlatImage.Id = 41
        Me.mnuImageImportPlatImage.Name = "mnuImageImportPlatImage"
        '
        'mnuImageResize
        '
        Me.mnuImageResize.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuImageResize.Caption = "Resize"
        Me.mnuImageResize.Enabled = False
        Me.mnuImageResize.Id = 42
        Me.mnuImageResize.Name = "mnuImageResize"
        '
        'mnuImageRemovePlatImage
        '
        Me.mnuImageRemovePlatImage.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuImageRemovePlatImage.Caption = "Remove Plat Image"
        Me.mnuImageRemovePlatImage.Enabled = False
        Me.mnuImageRemovePlatImage.Id = 43
        Me.mnuImageRemovePlatImage.Name = "mnuImageRemovePlatImage"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem4.Caption = "View"
        Me.BarSubItem4.Id = 3
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewImage), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewMappings), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewOutline), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewText), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewSaveCurrentViewAsImage, True)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'mnuViewImage
        '
        Me.mnuViewImage.BindableChecked = True
        Me.mnuViewImage.Caption = "Image"
        Me.mnuViewImage.Checked = True
        Me.mnuViewImage.Id = 44
        Me.mnuViewImage.Name = "mnuViewImage"
        '
        'mnuViewMappings
        '
        Me.mnuViewMappings.BindableChecked = True
        Me.mnuViewMappings.Caption = "Mappings"
        Me.mnuViewMappings.Checked = True
        Me.mnuViewMappings.Id = 45
        Me.mnuViewMappings.Name = "mnuViewMappings"
        '
        'mnuViewOutline
        '
        Me.mnuViewOutline.Caption = "Outline"
        Me.mnuViewOutline.Id = 46
        Me.mnuViewOutline.Name = "mnuViewOutline"
        '
        'mnuViewText
        '
        Me.mnuViewText.Caption = "Text"
        Me.mnuViewText.Id = 47
        Me.mnuViewText.Name = "mnuViewText"
        '
        'mnuViewSaveCurrentViewAsImage
        '
        Me.mnuViewSaveCurrentViewAsImage.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuViewSaveCurrentViewAsImage.Caption = "Save Current View as Image"
        Me.mnuViewSaveCurrentViewAsImage.Id = 48
        Me.mnuViewSaveCurrentViewAsImage.Name = "mnuViewSaveCurrentViewAsImage"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 4"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorMappingType), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorSortBy)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawBorder = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar3.Text = "Custom 4"
        '
        'mnuSelectorMappingType
        '
        Me.mnuSelectorMappingType.Caption = "Mapping Type"
        Me.mnuSelectorMappingType.Id = 58
        Me.mnuSelectorMappingType.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorMappingTypeUnit), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorMappingTypeCommonArea), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorMappingTypeAsset), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorMappingTypeSubGroup)})
        Me.mnuSelectorMappingType.Name = "mnuSelectorMappingType"
        '
        'mnuSelectorMappingTypeUnit
        '
        Me.mnuSelectorMappingTypeUnit.BindableChecked = True
        Me.mnuSelectorMappingTypeUnit.Caption = "Unit"
        Me.mnuSelectorMappingTypeUnit.Checked = True
        Me.mnuSelectorMappingTypeUnit.Id = 60
        Me.mnuSelectorMappingTypeUnit.Name = "mnuSelectorMappingTypeUnit"
        '
        'mnuSelectorMappingTypeCommonArea
        '
        Me.mnuSelectorMappingTypeCommonArea.Caption = "Common Area"
        Me.mnuSelectorMappingTypeCommonArea.Id = 61
        Me.mnuSelectorMappingTypeCommonArea.Name = "mnuSelectorMappingTypeCommonArea"
        '
        'mnuSelectorMappingTypeAsset
        '
        Me.mnuSelectorMappingTypeAsset.Caption = "Asset"
        Me.mnuSelectorMappingTypeAsset.Id = 62
        Me.mnuSelectorMappingTypeAsset.Name = "mnuSelectorMappingTypeAsset"
        '
        'mnuSelectorMappingTypeSubGroup
        '
        Me.mnuSelectorMappingTypeSubGroup.Caption = "Sub-Group"
        Me.mnuSelectorMappingTypeSubGroup.Id = 63
        Me.mnuSelectorMappingTypeSubGroup.Name = "mnuSelectorMappingTypeSubGroup"
        '
        'mnuSelectorSortBy
        '
        Me.mnuSelectorSortBy.Caption = "Sort By"
        Me.mnuSelectorSortBy.Id = 59
        Me.mnuSelectorSortBy.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorSortByLotNumber), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorSortByAddress), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorSortByAddressShowUnitNumberFirst), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectorSortByUnitNumber)})
        Me.mnuSelectorSortBy.Name = "mnuSelectorSortBy"
        '
        'mnuSelectorSortByLotNumber
        '
        Me.mnuSelectorSortByLotNumber.BindableChecked = True
        Me.mnuSelectorSortByLotNumber.Caption = "Lot Number"
        Me.mnuSelectorSortByLotNumber.Checked = True
        Me.mnuSelectorSortByLotNumber.Id = 64
        Me.mnuSelectorSortByLotNumber.Name = "mnuSelectorSortByLotNumber"
        '
        'mnuSelectorSortByAddress
        '
        Me.mnuSelectorSortByAddress.Caption = "Address"
        Me.mnuSelectorSortByAddress.Id = 65
        Me.mnuSelectorSortByAddress.Name = "mnuSelectorSortByAddress"
        '
        'mnuSelectorSortByAddressShowUnitNumberFirst
        '
        Me.mnuSelectorSortByAddressShowUnitNumberFirst.Caption = "Address (show Unit # first)"
        Me.mnuSelectorSortByAddressShowUnitNumberFirst.Id = 66
        Me.mnuSelectorSortByAddressShowUnitNumberFirst.Name = "mnuSelectorSortByAddressShowUnitNumberFirst"
        '
        'mnuSelectorSortByUnitNumber
        '
        Me.mnuSelectorSortByUnitNumber.Caption = "Unit Number"
        Me.mnuSelectorSortByUnitNumber.Id = 67
        Me.mnuSelectorSortByUnitNumber.Name = "mnuSelectorSortByUnitNumber"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(193, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 53)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 573)
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 53)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 520)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 53)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 520)
        '
        'BarSubItem17
        '
        Me.BarSubItem17.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem17.Caption = "Points (normal)"
        Me.BarSubItem17.Id = 29
        Me.BarSubItem17.Name = "BarSubItem17"
        '
        'BarSubItem18
        '
        Me.BarSubItem18.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem18.Caption = "Rectangle"
        Me.BarSubItem18.Id = 30
        Me.BarSubItem18.Name = "BarSubItem18"
        '
        'BarSubItem19
        '
        Me.BarSubItem19.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BarSubItem19.Caption = "Circle"
        Me.BarSubItem19.Id = 31
        Me.BarSubItem19.Name = "BarSubItem19"
        '
        'BarSubItem20
        '
        Me.BarSubItem20.Caption = "BarSubItem20"
        Me.BarSubItem20.Id = 33
        Me.BarSubItem20.Name = "BarSubItem20"
        '
        'BarSubItem35
        '
        Me.BarSubItem35.Caption = "Points (normal)"
        Me.BarSubItem35.Id = 49
        Me.BarSubItem35.Name = "BarSubItem35"
        '
        'BarSubItem36
        '
        Me.BarSubItem36.Caption = "Rectangle"
        Me.BarSubItem36.Id = 50
        Me.BarSubItem36.Name = "BarSubItem36"
        '
        'BarSubItem37
        '
        Me.BarSubItem37.Caption = "Circle"
        Me.BarSubItem37.Id = 51
        Me.BarSubItem37.Name = "BarSubItem37"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 53)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.gcMain)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.pnlMain)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(792, 520)
        Me.SplitContainerControl1.SplitterPosition = 193
        Me.SplitContainerControl1.TabIndex = 4
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 28)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(193, 492)
        Me.gcMain.TabIndex = 7
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowColumnHeaders = False
        Me.gvMain.OptionsView.ShowDetailButtons = False
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.RowHeight = 22
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pbMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(594, 520)
        Me.pnlMain.TabIndex = 2
        '
        'pbMain
        '
        Me.pbMain.BackColor = System.Drawing.Color.White
        Me.pbMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pbMain.ErrorImage = Nothing
        Me.pbMain.InitialImage = Nothing
        Me.pbMain.Location = New System.Drawing.Point(0, 0)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(594, 520)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbMain.TabIndex = 1
        Me.pbMain.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuStartMapping, Me.cmnuEndMapping, Me.UndoLastPointToolStripMenuItem1, Me.cmnuEdit, Me.UnlinkToolStripMenuItem, Me.cmnuDelete, Me.ToolStripMenuItem6, Me.DoubleclickModeToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(176, 164)
        '
        'cmnuStartMapping
        '
        Me.cmnuStartMapping.Name = "cmnuStartMapping"
        Me.cmnuStartMapping.Size = New System.Drawing.Size(175, 22)
        Me.cmnuStartMapping.Text = "Start Mapping"
        '
        'cmnuEndMapping
        '
        Me.cmnuEndMapping.Enabled = False
        Me.cmnuEndMapping.Name = "cmnuEndMapping"
        Me.cmnuEndMapping.Size = New System.Drawing.Size(175, 22)
        Me.cmnuEndMapping.Text = "End Mapping"
        '
        'UndoLastPointToolStripMenuItem1
        '
        Me.UndoLastPointToolStripMenuItem1.Enabled = False
        Me.UndoLastPointToolStripMenuItem1.Name = "UndoLastPointToolStripMenuItem1"
        Me.UndoLastPointToolStripMenuItem1.Size = New System.Drawing.Size(175, 22)
        Me.UndoLastPointToolStripMenuItem1.Text = "Undo Last Point"
        '
        'cmnuEdit
        '
        Me.cmnuEdit.Enabled = False
        Me.cmnuEdit.Name = "cmnuEdit"
        Me.cmnuEdit.Size = New System.Drawing.Size(175, 22)
        Me.cmnuEdit.Text = "Edit"
        '
        'UnlinkToolStripMenuItem
        '
        Me.UnlinkToolStripMenuItem.Name = "UnlinkToolStripMenuItem"
        Me.UnlinkToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.UnlinkToolStripMenuItem.Text = "Unlink"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Name = "cmnuDelete"
        Me.cmnuDelete.Size = New System.Drawing.Size(175, 22)
        Me.cmnuDelete.Text = "Delete"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(172, 6)
        '
        'DoubleclickModeToolStripMenuItem
        '
        Me.DoubleclickModeToolStripMenuItem.Name = "DoubleclickModeToolStripMenuItem"
        Me.DoubleclickModeToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.DoubleclickModeToolStripMenuItem.Text = "Double-click Mode"
        '
        'ofd1
        '
        Me.ofd1.Title = "Select Plat Image"
        '
        'sfd1
        '
        Me.sfd1.Filter = "HOA Inspector Project files|*.hoa"
        Me.sfd1.Title = "Save HOA Inspector Project File"
        '
        'frmDXPlatMapper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDXPlatMapper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Plat Mapper - Mapping UNITS for"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
