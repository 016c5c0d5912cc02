Partial Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXPlatMap))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbZoom = New DevExpress.XtraBars.BarSubItem()
        Me.FitToScreenToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ActualSizeToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu800 = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu400 = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu200 = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu100 = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu75 = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu50 = New DevExpress.XtraBars.BarCheckItem()
        Me.mnu25 = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbPlatMapper = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbIndicator = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbMode = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.tsbMapTypes = New DevExpress.XtraBars.BarEditItem()
        Me.tscboMapTypes = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imgIndicators = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.pnlBack = New DevExpress.XtraEditors.PanelControl()
        Me.pnlPlat = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pbPlat = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewViolationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMaintenanceIssueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniArcRequest = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenViolationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewViolationHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LinkToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoogleMapsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapQuestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZillowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgModes = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tscboMapTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgIndicators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBack.SuspendLayout()
        Me.pnlPlat.SuspendLayout()
        CType(Me.pbPlat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.imgModes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imgIndicators
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbZoom, Me.FitToScreenToolStripMenuItem, Me.ActualSizeToolStripMenuItem, Me.BarStaticItem1, Me.mnu400, Me.mnu200, Me.mnu100, Me.mnu75, Me.mnu50, Me.mnu25, Me.mnu800, Me.tsbPlatMapper, Me.tsbIndicator, Me.tsbMode, Me.tsbRefresh, Me.BarStaticItem2, Me.tsbMapTypes, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 18
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.tscboMapTypes})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tsbZoom, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tsbPlatMapper, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tsbIndicator, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tsbMode, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tsbRefresh, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.BarStaticItem2, DevExpress.XtraBars.BarItem), True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, CType(Me.tsbMapTypes, DevExpress.XtraBars.BarItem), "", False, True, True, 117), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.tsbPrint, DevExpress.XtraBars.BarItem))})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbZoom
        '
        Me.tsbZoom.Caption = "Zoom"
        Me.tsbZoom.Id = 0
        Me.tsbZoom.ImageOptions.Image = CType(resources.GetObject("tsbZoom.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbZoom.ImageOptions.LargeImage = CType(resources.GetObject("tsbZoom.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbZoom.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(Me.FitToScreenToolStripMenuItem, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.ActualSizeToolStripMenuItem, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu800, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu400, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu200, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu100, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu75, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu50, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Me.mnu25, DevExpress.XtraBars.BarItem))})
        Me.tsbZoom.Name = "tsbZoom"
        Me.tsbZoom.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'FitToScreenToolStripMenuItem
        '
        Me.FitToScreenToolStripMenuItem.Caption = "Fit to Screen"
        Me.FitToScreenToolStripMenuItem.Id = 1
        Me.FitToScreenToolStripMenuItem.Name = "FitToScreenToolStripMenuItem"
        '
        'ActualSizeToolStripMenuItem
        '
        Me.ActualSizeToolStripMenuItem.Caption = "Actual Size"
        Me.ActualSizeToolStripMenuItem.Id = 2
        Me.ActualSizeToolStripMenuItem.Name = "ActualSizeToolStripMenuItem"
        '
        'mnu800
        '
        Me.mnu800.Caption = "800%"
        Me.mnu800.Id = 10
        Me.mnu800.Name = "mnu800"
        '
        'mnu400
        '
        Me.mnu400.Caption = "400%"
        Me.mnu400.Id = 4
        Me.mnu400.Name = "mnu400"
        '
        'mnu200
        '
        Me.mnu200.Caption = "200%"
        Me.mnu200.Id = 5
        Me.mnu200.Name = "mnu200"
        '
        'mnu100
        '
        Me.mnu100.Caption = "100%"
        Me.mnu100.Id = 6
        Me.mnu100.Name = "mnu100"
        '
        'mnu75
        '
        Me.mnu75.Caption = "75%"
        Me.mnu75.Id = 7
        Me.mnu75.Name = "mnu75"
        '
        'mnu50
        '
        Me.mnu50.Caption = "50%"
        Me.mnu50.Id = 8
        Me.mnu50.Name = "mnu50"
        '
        'mnu25
        '
        Me.mnu25.Caption = "25%"
        Me.mnu25.Id = 9
        Me.mnu25.Name = "mnu25"
        '
        'tsbPlatMapper
        '
        Me.tsbPlatMapper.Caption = "Open Plat Mapper"
        Me.tsbPlatMapper.Id = 11
        Me.tsbPlatMapper.ImageOptions.Image = CType(resources.GetObject("tsbPlatMapper.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPlatMapper.Name = "tsbPlatMapper"
        '
        'tsbIndicator
        '
        Me.tsbIndicator.Caption = "Violation Indicator"
        Me.tsbIndicator.Id = 12
        Me.tsbIndicator.ImageOptions.ImageIndex = 5
        Me.tsbIndicator.Name = "tsbIndicator"
        '
        'tsbMode
        '
        Me.tsbMode.Caption = "Mode"
        Me.tsbMode.Id = 13
        Me.tsbMode.ImageOptions.Image = CType(resources.GetObject("tsbMode.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbMode.Name = "tsbMode"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.Caption = "Refresh"
        Me.tsbRefresh.Id = 14
        Me.tsbRefresh.ImageOptions.Image = CType(resources.GetObject("tsbRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageOptions.LargeImage = CType(resources.GetObject("tsbRefresh.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRefresh.Name = "tsbRefresh"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.BarStaticItem2.Caption = "Show:"
        Me.BarStaticItem2.Id = 15
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'tsbMapTypes
        '
        Me.tsbMapTypes.Edit = Me.tscboMapTypes
        Me.tsbMapTypes.EditValue = "Normal View"
        Me.tsbMapTypes.Id = 16
        Me.tsbMapTypes.Name = "tsbMapTypes"
        '
        'tscboMapTypes
        '
        Me.tscboMapTypes.AutoHeight = False
        Me.tscboMapTypes.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.tscboMapTypes.Items.AddRange(New Object() {"Normal View", "Mapped Units", "Mapped Common Areas", "Mapped Assets", "Mapped SubGroups"})
        Me.tscboMapTypes.Name = "tscboMapTypes"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Id = 17
        Me.tsbPrint.ImageOptions.Image = CType(resources.GetObject("tsbPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(437, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 484)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(437, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 484)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(437, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 484)
        '
        'imgIndicators
        '
        Me.imgIndicators.ImageStream = CType(resources.GetObject("imgIndicators.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgIndicators.Images.SetKeyName(0, "Indicator_Gray_16.png")
        Me.imgIndicators.Images.SetKeyName(1, "Indicator_Orange_16.png")
        Me.imgIndicators.Images.SetKeyName(2, "Indicator_Purple_16.png")
        Me.imgIndicators.Images.SetKeyName(3, "Indicator_Yellow_16.png")
        Me.imgIndicators.Images.SetKeyName(4, "Indicator_Red_16.png")
        Me.imgIndicators.Images.SetKeyName(5, "Indicator_All_16.png")
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "800%"
        Me.BarStaticItem1.Id = 3
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'pnlBack
        '
        Me.pnlBack.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.pnlBack.Controls.Add(Me.pnlPlat)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(437, 484)
        Me.pnlBack.TabIndex = 4
        '
        'pnlPlat
        '
        Me.pnlPlat.Controls.Add(Me.pbPlat)
        Me.pnlPlat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPlat.Location = New System.Drawing.Point(0, 0)
        Me.pnlPlat.Name = "pnlPlat"
        Me.pnlPlat.Size = New System.Drawing.Size(437, 484)
        Me.pnlPlat.TabIndex = 1
        '
        'pbPlat
        '
        Me.pbPlat.BackColor = System.Drawing.Color.White
        Me.pbPlat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPlat.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pbPlat.Location = New System.Drawing.Point(0, 0)
        Me.pbPlat.Name = "pbPlat"
        Me.pbPlat.Size = New System.Drawing.Size(100, 50)
        Me.pbPlat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPlat.TabIndex = 2
        Me.pbPlat.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewViolationToolStripMenuItem, Me.NewMaintenanceIssueToolStripMenuItem, Me.mniArcRequest, Me.ToolStripMenuItem1, Me.OpenViolationToolStripMenuItem, Me.ViewViolationHistoryToolStripMenuItem, Me.ToolStripMenuItem2, Me.LinkToToolStripMenuItem, Me.CloseMenuToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(215, 192)
        '
        'NewViolationToolStripMenuItem
        '
        Me.NewViolationToolStripMenuItem.Name = "NewViolationToolStripMenuItem"
        Me.NewViolationToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewViolationToolStripMenuItem.Text = "New Violation"
        '
        'NewMaintenanceIssueToolStripMenuItem
        '
        Me.NewMaintenanceIssueToolStripMenuItem.Name = "NewMaintenanceIssueToolStripMenuItem"
        Me.NewMaintenanceIssueToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewMaintenanceIssueToolStripMenuItem.Text = "New Maintenance Issue"
        '
        'mniArcRequest
        '
        Me.mniArcRequest.Name = "mniArcRequest"
        Me.mniArcRequest.Size = New System.Drawing.Size(214, 22)
        Me.mniArcRequest.Text = "New Architectural Request"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(211, 6)
        '
        'OpenViolationToolStripMenuItem
        '
        Me.OpenViolationToolStripMenuItem.Name = "OpenViolationToolStripMenuItem"
        Me.OpenViolationToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.OpenViolationToolStripMenuItem.Text = "Open Violation"
        '
        'ViewViolationHistoryToolStripMenuItem
        '
        Me.ViewViolationHistoryToolStripMenuItem.Name = "ViewViolationHistoryToolStripMenuItem"
        Me.ViewViolationHistoryToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.ViewViolationHistoryToolStripMenuItem.Text = "View Violation History"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 6)
        '
        'LinkToToolStripMenuItem
        '
        Me.LinkToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GoogleMapsToolStripMenuItem, Me.MapQuestToolStripMenuItem, Me.ZillowToolStripMenuItem})
        Me.LinkToToolStripMenuItem.Name = "LinkToToolStripMenuItem"
        Me.LinkToToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.LinkToToolStripMenuItem.Text = "Link to"
        '
        'GoogleMapsToolStripMenuItem
        '
        Me.GoogleMapsToolStripMenuItem.Name = "GoogleMapsToolStripMenuItem"
        Me.GoogleMapsToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.GoogleMapsToolStripMenuItem.Text = "Google Maps"
        '
        'MapQuestToolStripMenuItem
        '
        Me.MapQuestToolStripMenuItem.Name = "MapQuestToolStripMenuItem"
        Me.MapQuestToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.MapQuestToolStripMenuItem.Text = "MapQuest"
        '
        'ZillowToolStripMenuItem
        '
        Me.ZillowToolStripMenuItem.Name = "ZillowToolStripMenuItem"
        Me.ZillowToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ZillowToolStripMenuItem.Text = "Zillow"
        '
        'CloseMenuToolStripMenuItem
        '
        Me.CloseMenuToolStripMenuItem.Name = "CloseMenuToolStripMenuItem"
        Me.CloseMenuToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.CloseMenuToolStripMenuItem.Text = "Close Menu"
        '
        'imgModes
        '
        Me.imgModes.ImageStream = CType(resources.GetObject("imgModes.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgModes.Images.SetKeyName(0, "c.png")
        Me.imgModes.Images.SetKeyName(1, "m.png")
        '
        'frmDXPlatMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmDXPlatMap"
        Me.Size = New System.Drawing.Size(437, 515)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tscboMapTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgIndicators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBack.ResumeLayout(False)
        Me.pnlPlat.ResumeLayout(False)
        CType(Me.pbPlat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.imgModes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
