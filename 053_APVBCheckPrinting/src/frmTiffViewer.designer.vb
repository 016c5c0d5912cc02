<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTiffViewer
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTiffViewer))
        Me.pbMain = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFile = New ControlsLib.DJTextBox()
        Me.btnBrowse = New ControlsLib.DJButton()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlImage = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.wbMain = New System.Windows.Forms.WebBrowser()
        Me.pnlControlsBack = New DevExpress.XtraEditors.PanelControl()
        Me.pnlControls = New DevExpress.XtraEditors.PanelControl()
        Me.tsOptionsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsMainFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popFile = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popFileLoadScannedImage = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileExit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMainPages = New DevExpress.XtraBars.BarButtonItem()
        Me.popPages = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popPagesNextPage = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesPreviousPage = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesLastPage = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesFirstPage = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesSelectCurrentPage = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesSelectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesDeselectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.popPagesClear = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.sbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.sbSeparator = New DevExpress.XtraBars.BarStaticItem()
        Me.sbSelected = New DevExpress.XtraBars.BarStaticItem()
        Me.tsOptions = New DevExpress.XtraBars.Bar()
        Me.tsOptionsZoomIn = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsFirstPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsPreviousPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsNextPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsLastPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsSelectCurrentPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsSelectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsOptionsDeselectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsOptionsClear = New DevExpress.XtraBars.BarButtonItem()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnAttachToInvoice = New ControlsLib.DJButton()
        Me.btnNote = New ControlsLib.DJButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForecolorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnClear = New ControlsLib.DJButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.bwParseFile = New System.ComponentModel.BackgroundWorker()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlImage.SuspendLayout()
        CType(Me.pnlControlsBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControlsBack.SuspendLayout()
        CType(Me.pnlControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControls.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popPages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAttachToInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbMain
        '
        Me.pbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMain.Location = New System.Drawing.Point(48, 20)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(322, 305)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbMain.TabIndex = 0
        Me.pbMain.TabStop = False
        Me.pbMain.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "File:"
        '
        'txtFile
        '
        Me.txtFile.AcceptsReturn = False
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.AutoCompleteCustomSource = Nothing
        Me.txtFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFile.Location = New System.Drawing.Point(41, 32)
        Me.txtFile.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFile.Name = "txtFile"
        Me.txtFile.PasswordChar = ""
        Me.txtFile.ShortCutsEnabled = False
        Me.txtFile.Size = New System.Drawing.Size(423, 20)
        Me.txtFile.TabIndex = 2
        Me.txtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Appearance.Font = New System.Drawing.Font("Arial Black", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Appearance.Options.UseFont = True
        Me.btnBrowse.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.ImageKey = ""
        Me.btnBrowse.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBrowse.Location = New System.Drawing.Point(470, 32)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(31, 20)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlMain.Appearance.Options.UseBackColor = True
        Me.pnlMain.Controls.Add(Me.pnlImage)
        Me.pnlMain.Controls.Add(Me.pnlControlsBack)
        Me.pnlMain.Location = New System.Drawing.Point(6, 67)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(542, 430)
        Me.pnlMain.TabIndex = 4
        '
        'pnlImage
        '
        Me.pnlImage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlImage.Appearance.Options.UseBackColor = True
        Me.pnlImage.Controls.Add(Me.wbMain)
        Me.pnlImage.Controls.Add(Me.pbMain)
        Me.pnlImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImage.Location = New System.Drawing.Point(2, 2)
        Me.pnlImage.Name = "pnlImage"
        Me.pnlImage.Size = New System.Drawing.Size(538, 393)
        Me.pnlImage.TabIndex = 1
        '
        'wbMain
        '
        Me.wbMain.Location = New System.Drawing.Point(266, 80)
        Me.wbMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMain.Name = "wbMain"
        Me.wbMain.Size = New System.Drawing.Size(244, 203)
        Me.wbMain.TabIndex = 3
        Me.wbMain.Visible = False
        '
        'pnlControlsBack
        '
        Me.pnlControlsBack.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlControlsBack.Appearance.Options.UseBackColor = True
        Me.pnlControlsBack.Controls.Add(Me.pnlControls)
        Me.pnlControlsBack.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlControlsBack.Location = New System.Drawing.Point(2, 395)
        Me.pnlControlsBack.Name = "pnlControlsBack"
        Me.pnlControlsBack.Size = New System.Drawing.Size(538, 33)
        Me.pnlControlsBack.TabIndex = 1
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.tsOptionsContainer)
        Me.pnlControls.Location = New System.Drawing.Point(137, 1)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(265, 32)
        Me.pnlControls.TabIndex = 2
        '
        'tsOptionsContainer
        '
        Me.tsOptionsContainer.CausesValidation = False
        Me.tsOptionsContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsOptionsContainer.Location = New System.Drawing.Point(2, 2)
        Me.tsOptionsContainer.Manager = Me.barMain
        Me.tsOptionsContainer.Name = "tsOptionsContainer"
        Me.tsOptionsContainer.Size = New System.Drawing.Size(261, 28)
        Me.tsOptionsContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain, Me.Bar3, Me.tsOptions})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsOptionsContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsMainFile, Me.tsMainPages, Me.popFileLoadScannedImage, Me.popFileExit, Me.popPagesNextPage, Me.popPagesPreviousPage, Me.popPagesLastPage, Me.popPagesFirstPage, Me.popPagesSelectCurrentPage, Me.popPagesSelectAll, Me.popPagesDeselectAll, Me.popPagesClear, Me.sbMain, Me.sbSelected, Me.sbSeparator, Me.tsOptionsZoomIn, Me.tsOptionsZoomOut, Me.tsOptionsFirstPage, Me.tsOptionsPreviousPage, Me.tsOptionsNextPage, Me.tsOptionsLastPage, Me.tsOptionsSelectCurrentPage, Me.tsOptionsSelectAll, Me.tsOptionsDeselectAll, Me.tsOptionsClear})
        Me.barMain.MainMenu = Me.tsMain
        Me.barMain.MaxItemId = 28
        Me.barMain.StatusBar = Me.Bar3
        '
        'tsMain
        '
        Me.tsMain.BarName = "Main Menu"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsMainFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tsMainPages)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.MultiLine = True
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.Text = "Main menu"
        '
        'tsMainFile
        '
        Me.tsMainFile.ActAsDropDown = True
        Me.tsMainFile.AllowDrawArrow = False
        Me.tsMainFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsMainFile.Caption = "File"
        Me.tsMainFile.DropDownControl = Me.popFile
        Me.tsMainFile.Id = 2
        Me.tsMainFile.Name = "tsMainFile"
        '
        'popFile
        '
        Me.popFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(16, DevExpress.XtraBars.BarLinkUserDefines), Me.popFileLoadScannedImage, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileExit, True)})
        Me.popFile.Manager = Me.barMain
        Me.popFile.Name = "popFile"
        '
        'popFileLoadScannedImage
        '
        Me.popFileLoadScannedImage.Caption = "Load Scanned Image"
        Me.popFileLoadScannedImage.Id = 4
        Me.popFileLoadScannedImage.Name = "popFileLoadScannedImage"
        Me.popFileLoadScannedImage.ShortcutKeyDisplayString = "ALT + L"
        '
        'popFileExit
        '
        Me.popFileExit.Caption = "Exit"
        Me.popFileExit.Id = 5
        Me.popFileExit.Name = "popFileExit"
        Me.popFileExit.ShortcutKeyDisplayString = "ALT + X"
        '
        'tsMainPages
        '
        Me.tsMainPages.ActAsDropDown = True
        Me.tsMainPages.AllowDrawArrow = False
        Me.tsMainPages.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsMainPages.Caption = "Pages"
        Me.tsMainPages.DropDownControl = Me.popPages
        Me.tsMainPages.Id = 3
        Me.tsMainPages.Name = "tsMainPages"
        '
        'popPages
        '
        Me.popPages.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesNextPage), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesPreviousPage), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesLastPage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesFirstPage), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesSelectCurrentPage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesSelectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesDeselectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.popPagesClear, True)})
        Me.popPages.Manager = Me.barMain
        Me.popPages.Name = "popPages"
        '
        'popPagesNextPage
        '
        Me.popPagesNextPage.Caption = "Next Page"
        Me.popPagesNextPage.Id = 6
        Me.popPagesNextPage.Name = "popPagesNextPage"
        '
        'popPagesPreviousPage
        '
        Me.popPagesPreviousPage.Caption = "Previous Page"
        Me.popPagesPreviousPage.Id = 7
        Me.popPagesPreviousPage.Name = "popPagesPreviousPage"
        '
        'popPagesLastPage
        '
        Me.popPagesLastPage.Caption = "Last Page"
        Me.popPagesLastPage.Id = 8
        Me.popPagesLastPage.Name = "popPagesLastPage"
        '
        'popPagesFirstPage
        '
        Me.popPagesFirstPage.Caption = "First Page"
        Me.popPagesFirstPage.Id = 9
        Me.popPagesFirstPage.Name = "popPagesFirstPage"
        '
        'popPagesSelectCurrentPage
        '
        Me.popPagesSelectCurrentPage.Caption = "Select Current Page"
        Me.popPagesSelectCurrentPage.Id = 10
        Me.popPagesSelectCurrentPage.Name = "popPagesSelectCurrentPage"
        '
        'popPagesSelectAll
        '
        Me.popPagesSelectAll.Caption = "Select All"
        Me.popPagesSelectAll.Id = 11
        Me.popPagesSelectAll.Name = "popPagesSelectAll"
        '
        'popPagesDeselectAll
        '
        Me.popPagesDeselectAll.Caption = "Deselect All"
        Me.popPagesDeselectAll.Id = 12
        Me.popPagesDeselectAll.Name = "popPagesDeselectAll"
        '
        'popPagesClear
        '
        Me.popPagesClear.Caption = "Clear"
        Me.popPagesClear.Id = 13
        Me.popPagesClear.Name = "popPagesClear"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbMain), New DevExpress.XtraBars.LinkPersistInfo(Me.sbSeparator), New DevExpress.XtraBars.LinkPersistInfo(Me.sbSelected)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'sbMain
        '
        Me.sbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbMain.Caption = "main"
        Me.sbMain.Id = 14
        Me.sbMain.Name = "sbMain"
        '
        'sbSeparator
        '
        Me.sbSeparator.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbSeparator.Caption = " | "
        Me.sbSeparator.Id = 16
        Me.sbSeparator.Name = "sbSeparator"
        '
        'sbSelected
        '
        Me.sbSelected.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbSelected.Caption = "sel"
        Me.sbSelected.Id = 15
        Me.sbSelected.Name = "sbSelected"
        '
        'tsOptions
        '
        Me.tsOptions.BarName = "Options"
        Me.tsOptions.DockCol = 0
        Me.tsOptions.DockRow = 0
        Me.tsOptions.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsOptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsZoomIn), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsFirstPage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsPreviousPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsNextPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsLastPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsSelectCurrentPage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsSelectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tsOptionsDeselectAll)})
        Me.tsOptions.OptionsBar.AllowQuickCustomization = False
        Me.tsOptions.OptionsBar.DisableClose = True
        Me.tsOptions.OptionsBar.DisableCustomization = True
        Me.tsOptions.OptionsBar.DrawDragBorder = False
        Me.tsOptions.OptionsBar.UseWholeRow = True
        Me.tsOptions.StandaloneBarDockControl = Me.tsOptionsContainer
        Me.tsOptions.Text = "Options"
        '
        'tsOptionsZoomIn
        '
        Me.tsOptionsZoomIn.Caption = "Zoom In"
        Me.tsOptionsZoomIn.Id = 17
        Me.tsOptionsZoomIn.ImageOptions.ImageUri.Uri = "ZoomIn"
        Me.tsOptionsZoomIn.Name = "tsOptionsZoomIn"
        '
        'tsOptionsZoomOut
        '
        Me.tsOptionsZoomOut.Caption = "Zoom Out"
        Me.tsOptionsZoomOut.Id = 18
        Me.tsOptionsZoomOut.ImageOptions.ImageUri.Uri = "ZoomOut"
        Me.tsOptionsZoomOut.Name = "tsOptionsZoomOut"
        '
        'tsOptionsFirstPage
        '
        Me.tsOptionsFirstPage.Caption = "First Page"
        Me.tsOptionsFirstPage.Id = 19
        Me.tsOptionsFirstPage.ImageOptions.Image = CType(resources.GetObject("tsOptionsFirstPage.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsFirstPage.ImageOptions.LargeImage = CType(resources.GetObject("tsOptionsFirstPage.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsOptionsFirstPage.Name = "tsOptionsFirstPage"
        '
        'tsOptionsPreviousPage
        '
        Me.tsOptionsPreviousPage.Caption = "Previous Page"
        Me.tsOptionsPreviousPage.Id = 20
        Me.tsOptionsPreviousPage.ImageOptions.Image = CType(resources.GetObject("tsOptionsPreviousPage.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsPreviousPage.ImageOptions.LargeImage = CType(resources.GetObject("tsOptionsPreviousPage.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsOptionsPreviousPage.Name = "tsOptionsPreviousPage"
        '
        'tsOptionsNextPage
        '
        Me.tsOptionsNextPage.Caption = "Next Page"
        Me.tsOptionsNextPage.Id = 21
        Me.tsOptionsNextPage.ImageOptions.Image = CType(resources.GetObject("tsOptionsNextPage.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsNextPage.ImageOptions.LargeImage = CType(resources.GetObject("tsOptionsNextPage.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsOptionsNextPage.Name = "tsOptionsNextPage"
        '
        'tsOptionsLastPage
        '
        Me.tsOptionsLastPage.Caption = "Last Page"
        Me.tsOptionsLastPage.Id = 22
        Me.tsOptionsLastPage.ImageOptions.Image = CType(resources.GetObject("tsOptionsLastPage.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsLastPage.ImageOptions.LargeImage = CType(resources.GetObject("tsOptionsLastPage.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsOptionsLastPage.Name = "tsOptionsLastPage"
        '
        'tsOptionsSelectCurrentPage
        '
        Me.tsOptionsSelectCurrentPage.Caption = "Select Current Page"
        Me.tsOptionsSelectCurrentPage.Id = 23
        Me.tsOptionsSelectCurrentPage.ImageOptions.Image = CType(resources.GetObject("tsOptionsSelectCurrentPage.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsSelectCurrentPage.ImageOptions.LargeImage = CType(resources.GetObject("tsOptionsSelectCurrentPage.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsOptionsSelectCurrentPage.Name = "tsOptionsSelectCurrentPage"
        '
        'tsOptionsSelectAll
        '
        Me.tsOptionsSelectAll.Caption = "Select All"
        Me.tsOptionsSelectAll.Id = 24
        Me.tsOptionsSelectAll.ImageOptions.Image = CType(resources.GetObject("tsOptionsSelectAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsSelectAll.Name = "tsOptionsSelectAll"
        '
        'tsOptionsDeselectAll
        '
        Me.tsOptionsDeselectAll.Caption = "Deselect All"
        Me.tsOptionsDeselectAll.Id = 25
        Me.tsOptionsDeselectAll.ImageOptions.Image = CType(resources.GetObject("tsOptionsDeselectAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsOptionsDeselectAll.Name = "tsOptionsDeselectAll"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(554, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 530)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(554, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 508)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(554, 22)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 508)
        '
        'tsOptionsClear
        '
        Me.tsOptionsClear.Caption = "Clear"
        Me.tsOptionsClear.Id = 26
        Me.tsOptionsClear.ImageOptions.ImageUri.Uri = "Clear"
        Me.tsOptionsClear.Name = "tsOptionsClear"
        '
        'ofd
        '
        Me.ofd.Filter = "Supported files|*.tif;*.tiff;*.pdf|All files|*.*"
        Me.ofd.Title = "Select a File to Import into the Invoice Image Viewer"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(474, 500)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = " Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "AddToFavoritesHS.png")
        Me.ImageList1.Images.SetKeyName(6, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(7, "UnCheckBoxHS.png")
        '
        'btnAttachToInvoice
        '
        Me.btnAttachToInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAttachToInvoice.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachToInvoice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttachToInvoice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachToInvoice.ImageKey = ""
        Me.btnAttachToInvoice.ImageOptions.ImageIndex = 5
        Me.btnAttachToInvoice.ImageOptions.ImageList = Me.ImageList1
        Me.btnAttachToInvoice.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnAttachToInvoice.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAttachToInvoice.Location = New System.Drawing.Point(345, 500)
        Me.btnAttachToInvoice.Name = "btnAttachToInvoice"
        Me.btnAttachToInvoice.Size = New System.Drawing.Size(123, 27)
        Me.btnAttachToInvoice.TabIndex = 7
        Me.btnAttachToInvoice.Text = " Attach to Invoice"
        Me.btnAttachToInvoice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachToInvoice.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachToInvoice.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAttachToInvoice.UseVisualStyleBackColor = False
        '
        'btnNote
        '
        Me.btnNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNote.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNote.ImageKey = ""
        Me.btnNote.ImageOptions.Image = CType(resources.GetObject("btnNote.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNote.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNote.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnNote.Location = New System.Drawing.Point(6, 500)
        Me.btnNote.Name = "btnNote"
        Me.btnNote.Size = New System.Drawing.Size(84, 27)
        Me.btnNote.TabIndex = 9
        Me.btnNote.Text = " Add Note"
        Me.btnNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNote.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNote.UseVisualStyleBackColor = False
        Me.btnNote.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontToolStripMenuItem, Me.ForecolorToolStripMenuItem, Me.ToolStripMenuItem4, Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(125, 76)
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.FontToolStripMenuItem.Text = "Font"
        '
        'ForecolorToolStripMenuItem
        '
        Me.ForecolorToolStripMenuItem.Name = "ForecolorToolStripMenuItem"
        Me.ForecolorToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ForecolorToolStripMenuItem.Text = "Forecolor"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(121, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Appearance.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Appearance.Options.UseFont = True
        Me.btnClear.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.ImageKey = ""
        Me.btnClear.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClear.Location = New System.Drawing.Point(507, 32)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(40, 20)
        Me.btnClear.TabIndex = 10
        Me.btnClear.Text = "CLEAR"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("apply_16x16.png", "images/actions/apply_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/apply_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "apply_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("cancel_16x16.png", "images/actions/cancel_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/cancel_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "cancel_16x16.png")
        '
        'bwParseFile
        '
        Me.bwParseFile.WorkerReportsProgress = True
        '
        'frmTiffViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 555)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAttachToInvoice)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(354, 418)
        Me.Name = "frmTiffViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invoice Image Viewer"
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlImage.ResumeLayout(False)
        Me.pnlImage.PerformLayout()
        CType(Me.pnlControlsBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControlsBack.ResumeLayout(False)
        CType(Me.pnlControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControls.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popPages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAttachToInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbMain As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As ControlsLib.DJTextBox
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlImage As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents pnlControlsBack As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlControls As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnAttachToInvoice As ControlsLib.DJButton
    Friend WithEvents btnNote As ControlsLib.DJButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ForecolorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnClear As ControlsLib.DJButton
    Friend WithEvents wbMain As System.Windows.Forms.WebBrowser
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMain As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsMainFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsMainPages As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popFileLoadScannedImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFileExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPages As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popPagesNextPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesPreviousPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesLastPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesFirstPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesSelectCurrentPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesDeselectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbSelected As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbSeparator As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tsOptionsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsOptions As DevExpress.XtraBars.Bar
    Friend WithEvents tsOptionsZoomIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsFirstPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsPreviousPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsNextPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsLastPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsDeselectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsSelectCurrentPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents bwParseFile As System.ComponentModel.BackgroundWorker

End Class
