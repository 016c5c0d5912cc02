<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFactSheetMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFactSheetMaster))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpClient = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.gcClient = New DevExpress.XtraGrid.GridControl()
        Me.gvClient = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colClientField = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemRichTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit()
        Me.colClientDashboard = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClientMobile = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClientAPI = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClientEditable = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbAddField = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRemoveField = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRestore = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbLinkCustomField = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbMoveUp = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbMoveDown = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.sbClient = New DevExpress.XtraBars.BarStaticItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.sbAccount = New DevExpress.XtraBars.BarStaticItem()
        Me.StandaloneBarDockControl2 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tpHome = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.tpDivision = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.tpGroup = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.tpAccount = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.gcAccount = New DevExpress.XtraGrid.GridControl()
        Me.gvAccount = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colAccountField = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemRichTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit()
        Me.colAccountDashboard = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountMobile = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountAPI = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountEditable = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlBottom.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpClient.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.gcClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpHome.SuspendLayout()
        Me.tpDivision.SuspendLayout()
        Me.tpGroup.SuspendLayout()
        Me.tpAccount.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.gcAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.LabelControl6)
        Me.pnlBottom.Controls.Add(Me.LabelControl5)
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Controls.Add(Me.btnSave)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 522)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(784, 40)
        Me.pnlBottom.TabIndex = 0
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(21, 14)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl6.TabIndex = 107
        Me.LabelControl6.Text = "- custom field"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(10, 15)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(9, 10)
        Me.LabelControl5.TabIndex = 106
        Me.LabelControl5.Text = "CF"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.Location = New System.Drawing.Point(702, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 101
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New System.Drawing.Point(622, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 100
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 31)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpClient
        Me.tabMain.Size = New System.Drawing.Size(784, 491)
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpHome, Me.tpDivision, Me.tpClient, Me.tpGroup, Me.tpAccount})
        '
        'tpClient
        '
        Me.tpClient.Controls.Add(Me.PanelControl1)
        Me.tpClient.Name = "tpClient"
        Me.tpClient.Size = New System.Drawing.Size(778, 463)
        Me.tpClient.Text = "Client Dashboard"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.gcClient)
        Me.PanelControl1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(778, 463)
        Me.PanelControl1.TabIndex = 4
        '
        'gcClient
        '
        Me.gcClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcClient.Location = New System.Drawing.Point(0, 0)
        Me.gcClient.MainView = Me.gvClient
        Me.gcClient.MenuManager = Me.BarManager1
        Me.gcClient.Name = "gcClient"
        Me.gcClient.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemRichTextEdit1})
        Me.gcClient.Size = New System.Drawing.Size(778, 443)
        Me.gcClient.TabIndex = 3
        Me.gcClient.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvClient})
        '
        'gvClient
        '
        Me.gvClient.Appearance.FocusedCell.BackColor = System.Drawing.SystemColors.HotTrack
        Me.gvClient.Appearance.FocusedCell.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.gvClient.Appearance.FocusedCell.Options.UseBackColor = True
        Me.gvClient.Appearance.FocusedCell.Options.UseForeColor = True
        Me.gvClient.Appearance.FocusedRow.BackColor = System.Drawing.SystemColors.HotTrack
        Me.gvClient.Appearance.FocusedRow.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.gvClient.Appearance.FocusedRow.Options.UseBackColor = True
        Me.gvClient.Appearance.FocusedRow.Options.UseForeColor = True
        Me.gvClient.AutoFillColumn = Me.colClientField
        Me.gvClient.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colClientField, Me.colClientDashboard, Me.colClientMobile, Me.colClientAPI, Me.colClientEditable})
        Me.gvClient.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvClient.FooterPanelHeight = 18
        Me.gvClient.GridControl = Me.gcClient
        Me.gvClient.Name = "gvClient"
        Me.gvClient.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvClient.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvClient.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvClient.OptionsBehavior.AllowGroupExpandAnimation = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvClient.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvClient.OptionsCustomization.AllowColumnMoving = False
        Me.gvClient.OptionsCustomization.AllowFilter = False
        Me.gvClient.OptionsCustomization.AllowSort = False
        Me.gvClient.OptionsDetail.EnableMasterViewMode = False
        Me.gvClient.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvClient.OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Full
        Me.gvClient.OptionsView.EnableAppearanceEvenRow = True
        Me.gvClient.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvClient.OptionsView.ShowGroupPanel = False
        Me.gvClient.OptionsView.ShowIndicator = False
        '
        'colClientField
        '
        Me.colClientField.Caption = "Field"
        Me.colClientField.ColumnEdit = Me.RepositoryItemRichTextEdit1
        Me.colClientField.FieldName = "CFField"
        Me.colClientField.Name = "colClientField"
        Me.colClientField.OptionsColumn.AllowEdit = False
        Me.colClientField.Visible = True
        Me.colClientField.VisibleIndex = 0
        Me.colClientField.Width = 62
        '
        'RepositoryItemRichTextEdit1
        '
        Me.RepositoryItemRichTextEdit1.DocumentFormat = DevExpress.XtraRichEdit.DocumentFormat.Html
        Me.RepositoryItemRichTextEdit1.Name = "RepositoryItemRichTextEdit1"
        Me.RepositoryItemRichTextEdit1.OptionsVerticalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
        Me.RepositoryItemRichTextEdit1.ReadOnly = True
        Me.RepositoryItemRichTextEdit1.ShowCaretInReadOnly = False
        '
        'colClientDashboard
        '
        Me.colClientDashboard.AppearanceCell.Options.UseTextOptions = True
        Me.colClientDashboard.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientDashboard.AppearanceHeader.Options.UseTextOptions = True
        Me.colClientDashboard.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientDashboard.Caption = "Dashboard"
        Me.colClientDashboard.FieldName = "Dashboard"
        Me.colClientDashboard.MaxWidth = 62
        Me.colClientDashboard.MinWidth = 62
        Me.colClientDashboard.Name = "colClientDashboard"
        Me.colClientDashboard.Visible = True
        Me.colClientDashboard.VisibleIndex = 1
        Me.colClientDashboard.Width = 62
        '
        'colClientMobile
        '
        Me.colClientMobile.AppearanceCell.Options.UseTextOptions = True
        Me.colClientMobile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientMobile.AppearanceHeader.Options.UseTextOptions = True
        Me.colClientMobile.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientMobile.Caption = "Mobile"
        Me.colClientMobile.FieldName = "Mobile"
        Me.colClientMobile.MaxWidth = 62
        Me.colClientMobile.MinWidth = 62
        Me.colClientMobile.Name = "colClientMobile"
        Me.colClientMobile.Visible = True
        Me.colClientMobile.VisibleIndex = 2
        Me.colClientMobile.Width = 62
        '
        'colClientAPI
        '
        Me.colClientAPI.AppearanceCell.Options.UseTextOptions = True
        Me.colClientAPI.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientAPI.AppearanceHeader.Options.UseTextOptions = True
        Me.colClientAPI.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientAPI.Caption = "API"
        Me.colClientAPI.FieldName = "API"
        Me.colClientAPI.MaxWidth = 62
        Me.colClientAPI.MinWidth = 62
        Me.colClientAPI.Name = "colClientAPI"
        Me.colClientAPI.Visible = True
        Me.colClientAPI.VisibleIndex = 3
        Me.colClientAPI.Width = 62
        '
        'colClientEditable
        '
        Me.colClientEditable.AppearanceCell.Options.UseTextOptions = True
        Me.colClientEditable.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientEditable.AppearanceHeader.Options.UseTextOptions = True
        Me.colClientEditable.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colClientEditable.Caption = "Editable"
        Me.colClientEditable.FieldName = "Edit"
        Me.colClientEditable.MaxWidth = 62
        Me.colClientEditable.MinWidth = 62
        Me.colClientEditable.Name = "colClientEditable"
        Me.colClientEditable.Visible = True
        Me.colClientEditable.VisibleIndex = 4
        Me.colClientEditable.Width = 62
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl2)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbAddField, Me.tsbRemoveField, Me.tsbRestore, Me.tsbMoveUp, Me.tsbMoveDown, Me.sbClient, Me.sbAccount, Me.tsbLinkCustomField})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAddField), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRemoveField), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRestore, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLinkCustomField), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbMoveUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbMoveDown)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbAddField
        '
        Me.tsbAddField.Caption = "Add Field"
        Me.tsbAddField.Id = 0
        Me.tsbAddField.ImageOptions.Image = CType(resources.GetObject("tsbAddField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbAddField.ImageOptions.LargeImage = CType(resources.GetObject("tsbAddField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbAddField.Name = "tsbAddField"
        '
        'tsbRemoveField
        '
        Me.tsbRemoveField.Caption = "Remove Field"
        Me.tsbRemoveField.Id = 1
        Me.tsbRemoveField.ImageOptions.Image = CType(resources.GetObject("tsbRemoveField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRemoveField.ImageOptions.LargeImage = CType(resources.GetObject("tsbRemoveField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRemoveField.Name = "tsbRemoveField"
        '
        'tsbRestore
        '
        Me.tsbRestore.Caption = "Restore a Built-in Field"
        Me.tsbRestore.Id = 2
        Me.tsbRestore.ImageOptions.Image = CType(resources.GetObject("tsbRestore.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRestore.ImageOptions.LargeImage = CType(resources.GetObject("tsbRestore.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRestore.Name = "tsbRestore"
        '
        'tsbLinkCustomField
        '
        Me.tsbLinkCustomField.Caption = "Link a Custom Field"
        Me.tsbLinkCustomField.Id = 7
        Me.tsbLinkCustomField.ImageOptions.Image = CType(resources.GetObject("tsbLinkCustomField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbLinkCustomField.ImageOptions.LargeImage = CType(resources.GetObject("tsbLinkCustomField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbLinkCustomField.Name = "tsbLinkCustomField"
        '
        'tsbMoveUp
        '
        Me.tsbMoveUp.Caption = "Move Up"
        Me.tsbMoveUp.Id = 3
        Me.tsbMoveUp.ImageOptions.Image = CType(resources.GetObject("tsbMoveUp.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbMoveUp.ImageOptions.LargeImage = CType(resources.GetObject("tsbMoveUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbMoveUp.Name = "tsbMoveUp"
        '
        'tsbMoveDown
        '
        Me.tsbMoveDown.Caption = "Move Down"
        Me.tsbMoveDown.Id = 4
        Me.tsbMoveDown.ImageOptions.Image = CType(resources.GetObject("tsbMoveDown.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbMoveDown.ImageOptions.LargeImage = CType(resources.GetObject("tsbMoveDown.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbMoveDown.Name = "tsbMoveDown"
        '
        'Bar2
        '
        Me.Bar2.BarAppearance.Normal.BackColor = System.Drawing.Color.Transparent
        Me.Bar2.BarAppearance.Normal.Options.UseBackColor = True
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.FloatLocation = New System.Drawing.Point(89, 626)
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbClient)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar2.Text = "Custom 3"
        '
        'sbClient
        '
        Me.sbClient.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.sbClient.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbClient.Id = 5
        Me.sbClient.ItemAppearance.Normal.BackColor = System.Drawing.Color.Transparent
        Me.sbClient.ItemAppearance.Normal.Options.UseBackColor = True
        Me.sbClient.Name = "sbClient"
        Me.sbClient.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockControl1.Appearance.Options.UseBackColor = True
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 443)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(778, 20)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 4"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.FloatLocation = New System.Drawing.Point(57, 643)
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbAccount)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawBorder = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.StandaloneBarDockControl2
        Me.Bar3.Text = "Custom 4"
        '
        'sbAccount
        '
        Me.sbAccount.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.sbAccount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbAccount.Id = 6
        Me.sbAccount.Name = "sbAccount"
        Me.sbAccount.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'StandaloneBarDockControl2
        '
        Me.StandaloneBarDockControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockControl2.Appearance.Options.UseBackColor = True
        Me.StandaloneBarDockControl2.CausesValidation = False
        Me.StandaloneBarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl2.Location = New System.Drawing.Point(0, 443)
        Me.StandaloneBarDockControl2.Manager = Me.BarManager1
        Me.StandaloneBarDockControl2.Name = "StandaloneBarDockControl2"
        Me.StandaloneBarDockControl2.Size = New System.Drawing.Size(778, 20)
        Me.StandaloneBarDockControl2.Text = "StandaloneBarDockControl2"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 562)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 531)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 531)
        '
        'tpHome
        '
        Me.tpHome.Controls.Add(Me.LabelControl1)
        Me.tpHome.Name = "tpHome"
        Me.tpHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHome.PageEnabled = False
        Me.tpHome.Size = New System.Drawing.Size(778, 463)
        Me.tpHome.Text = "Home Dashboard"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(11, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(350, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Fact sheets for the HOME dashboard will be available in a future release."
        '
        'tpDivision
        '
        Me.tpDivision.Controls.Add(Me.LabelControl2)
        Me.tpDivision.Name = "tpDivision"
        Me.tpDivision.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDivision.PageEnabled = False
        Me.tpDivision.Size = New System.Drawing.Size(778, 463)
        Me.tpDivision.Text = "Division Dashboard"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(11, 11)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(367, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Fact sheets for the DIVISION dashboard will be available in a future release."
        '
        'tpGroup
        '
        Me.tpGroup.Controls.Add(Me.LabelControl3)
        Me.tpGroup.Name = "tpGroup"
        Me.tpGroup.PageEnabled = False
        Me.tpGroup.Size = New System.Drawing.Size(778, 463)
        Me.tpGroup.Text = "Group Dashboard"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(11, 11)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(356, 13)
        Me.LabelControl3.TabIndex = 3
        Me.LabelControl3.Text = "Fact sheets for the GROUP dashboard will be available in a future release."
        '
        'tpAccount
        '
        Me.tpAccount.Controls.Add(Me.PanelControl2)
        Me.tpAccount.Controls.Add(Me.LabelControl4)
        Me.tpAccount.Name = "tpAccount"
        Me.tpAccount.Size = New System.Drawing.Size(778, 463)
        Me.tpAccount.Text = "Account Dashboard"
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.gcAccount)
        Me.PanelControl2.Controls.Add(Me.StandaloneBarDockControl2)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(778, 463)
        Me.PanelControl2.TabIndex = 6
        '
        'gcAccount
        '
        Me.gcAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcAccount.Location = New System.Drawing.Point(0, 0)
        Me.gcAccount.MainView = Me.gvAccount
        Me.gcAccount.MenuManager = Me.BarManager1
        Me.gcAccount.Name = "gcAccount"
        Me.gcAccount.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemRichTextEdit2})
        Me.gcAccount.Size = New System.Drawing.Size(778, 443)
        Me.gcAccount.TabIndex = 3
        Me.gcAccount.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAccount})
        '
        'gvAccount
        '
        Me.gvAccount.Appearance.FocusedCell.BackColor = System.Drawing.SystemColors.HotTrack
        Me.gvAccount.Appearance.FocusedCell.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.gvAccount.Appearance.FocusedCell.Options.UseBackColor = True
        Me.gvAccount.Appearance.FocusedCell.Options.UseForeColor = True
        Me.gvAccount.Appearance.FocusedRow.BackColor = System.Drawing.SystemColors.HotTrack
        Me.gvAccount.Appearance.FocusedRow.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.gvAccount.Appearance.FocusedRow.Options.UseBackColor = True
        Me.gvAccount.Appearance.FocusedRow.Options.UseForeColor = True
        Me.gvAccount.AutoFillColumn = Me.colAccountField
        Me.gvAccount.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colAccountField, Me.colAccountDashboard, Me.colAccountMobile, Me.colAccountAPI, Me.colAccountEditable})
        Me.gvAccount.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAccount.FooterPanelHeight = 18
        Me.gvAccount.GridControl = Me.gcAccount
        Me.gvAccount.Name = "gvAccount"
        Me.gvAccount.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAccount.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAccount.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAccount.OptionsBehavior.AllowGroupExpandAnimation = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAccount.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAccount.OptionsCustomization.AllowColumnMoving = False
        Me.gvAccount.OptionsCustomization.AllowFilter = False
        Me.gvAccount.OptionsCustomization.AllowSort = False
        Me.gvAccount.OptionsDetail.EnableMasterViewMode = False
        Me.gvAccount.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAccount.OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Full
        Me.gvAccount.OptionsView.EnableAppearanceEvenRow = True
        Me.gvAccount.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAccount.OptionsView.ShowGroupPanel = False
        Me.gvAccount.OptionsView.ShowIndicator = False
        '
        'colAccountField
        '
        Me.colAccountField.Caption = "Field"
        Me.colAccountField.ColumnEdit = Me.RepositoryItemRichTextEdit2
        Me.colAccountField.FieldName = "CFField"
        Me.colAccountField.Name = "colAccountField"
        Me.colAccountField.OptionsColumn.AllowEdit = False
        Me.colAccountField.Visible = True
        Me.colAccountField.VisibleIndex = 0
        Me.colAccountField.Width = 62
        '
        'RepositoryItemRichTextEdit2
        '
        Me.RepositoryItemRichTextEdit2.DocumentFormat = DevExpress.XtraRichEdit.DocumentFormat.Html
        Me.RepositoryItemRichTextEdit2.Name = "RepositoryItemRichTextEdit2"
        Me.RepositoryItemRichTextEdit2.OptionsVerticalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
        Me.RepositoryItemRichTextEdit2.ReadOnly = True
        Me.RepositoryItemRichTextEdit2.ShowCaretInReadOnly = False
        '
        'colAccountDashboard
        '
        Me.colAccountDashboard.AppearanceCell.Options.UseTextOptions = True
        Me.colAccountDashboard.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountDashboard.AppearanceHeader.Options.UseTextOptions = True
        Me.colAccountDashboard.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountDashboard.Caption = "Dashboard"
        Me.colAccountDashboard.FieldName = "Dashboard"
        Me.colAccountDashboard.MaxWidth = 62
        Me.colAccountDashboard.MinWidth = 62
        Me.colAccountDashboard.Name = "colAccountDashboard"
        Me.colAccountDashboard.Visible = True
        Me.colAccountDashboard.VisibleIndex = 1
        Me.colAccountDashboard.Width = 62
        '
        'colAccountMobile
        '
        Me.colAccountMobile.AppearanceCell.Options.UseTextOptions = True
        Me.colAccountMobile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountMobile.AppearanceHeader.Options.UseTextOptions = True
        Me.colAccountMobile.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountMobile.Caption = "Mobile"
        Me.colAccountMobile.FieldName = "Mobile"
        Me.colAccountMobile.MaxWidth = 62
        Me.colAccountMobile.MinWidth = 62
        Me.colAccountMobile.Name = "colAccountMobile"
        Me.colAccountMobile.Visible = True
        Me.colAccountMobile.VisibleIndex = 2
        Me.colAccountMobile.Width = 62
        '
        'colAccountAPI
        '
        Me.colAccountAPI.AppearanceCell.Options.UseTextOptions = True
        Me.colAccountAPI.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountAPI.AppearanceHeader.Options.UseTextOptions = True
        Me.colAccountAPI.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountAPI.Caption = "API"
        Me.colAccountAPI.FieldName = "API"
        Me.colAccountAPI.MaxWidth = 62
        Me.colAccountAPI.MinWidth = 62
        Me.colAccountAPI.Name = "colAccountAPI"
        Me.colAccountAPI.Visible = True
        Me.colAccountAPI.VisibleIndex = 3
        Me.colAccountAPI.Width = 62
        '
        'colAccountEditable
        '
        Me.colAccountEditable.AppearanceCell.Options.UseTextOptions = True
        Me.colAccountEditable.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountEditable.AppearanceHeader.Options.UseTextOptions = True
        Me.colAccountEditable.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colAccountEditable.Caption = "Editable"
        Me.colAccountEditable.FieldName = "Edit"
        Me.colAccountEditable.MaxWidth = 62
        Me.colAccountEditable.MinWidth = 62
        Me.colAccountEditable.Name = "colAccountEditable"
        Me.colAccountEditable.Visible = True
        Me.colAccountEditable.VisibleIndex = 4
        Me.colAccountEditable.Width = 62
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(11, 11)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(370, 13)
        Me.LabelControl4.TabIndex = 4
        Me.LabelControl4.Text = "Fact sheets for the ACCOUNT dashboard will be available in a future release."
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(778, 463)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'frmFactSheetMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFactSheetMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fact Sheet Master"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpClient.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.gcClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpHome.ResumeLayout(False)
        Me.tpHome.PerformLayout()
        Me.tpDivision.ResumeLayout(False)
        Me.tpDivision.PerformLayout()
        Me.tpGroup.ResumeLayout(False)
        Me.tpGroup.PerformLayout()
        Me.tpAccount.ResumeLayout(False)
        Me.tpAccount.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.gcAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpHome As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpDivision As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpClient As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpAccount As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbAddField As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRemoveField As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbMoveUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbMoveDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcClient As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvClient As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colClientField As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemRichTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents colClientDashboard As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colClientMobile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colClientAPI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colClientEditable As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents sbClient As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents sbAccount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents StandaloneBarDockControl2 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gcAccount As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAccount As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colAccountField As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemRichTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents colAccountDashboard As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountMobile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountAPI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountEditable As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tsbLinkCustomField As DevExpress.XtraBars.BarButtonItem

End Class
