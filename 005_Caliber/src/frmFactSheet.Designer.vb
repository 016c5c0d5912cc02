<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFactSheet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFactSheet))
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.tsbAddField = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRemoveField = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRestoreField = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl2 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbReload = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.sbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPictureEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpFactSheet = New DevExpress.XtraTab.XtraTabPage()
        Me.gcFactSheet = New DevExpress.XtraGrid.GridControl()
        Me.gvFactSheet = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFSValue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFSField = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemRichTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.tpPreferences = New DevExpress.XtraTab.XtraTabPage()
        Me.gcPreferences = New DevExpress.XtraGrid.GridControl()
        Me.gvPreferences = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPField = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemRichTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit()
        Me.colPShowOnFS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkDisplayOnFS = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colPShowOnDB = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkDisplayOnDB = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colPPrintOnFS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkPrintWithFactSheet = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.tpClientSettings = New DevExpress.XtraTab.XtraTabPage()
        Me.gcClientSettings = New DevExpress.XtraGrid.GridControl()
        Me.gvClientSettings = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSField = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemRichTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit()
        Me.colSDashboard = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkDashboard = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colSMobile = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkMobile = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colSAPI = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkAPI = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colSShow = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkShow = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.tsbLinkCustomField = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpFactSheet.SuspendLayout()
        CType(Me.gcFactSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFactSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPreferences.SuspendLayout()
        CType(Me.gcPreferences, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvPreferences, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayOnFS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayOnDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintWithFactSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpClientSettings.SuspendLayout()
        CType(Me.gcClientSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvClientSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(608, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar3, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl2)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbEdit, Me.tsbReload, Me.tsbPrint, Me.tsbAddField, Me.tsbRemoveField, Me.tsbRestoreField, Me.BarEditItem1, Me.BarEditItem2, Me.BarStaticItem1, Me.BarEditItem3, Me.BarEditItem4, Me.sbMain, Me.tsbLinkCustomField})
        Me.BarManager1.MaxItemId = 13
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemPictureEdit1, Me.RepositoryItemPictureEdit2, Me.RepositoryItemImageEdit1})
        Me.BarManager1.StatusBar = Me.Bar1
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAddField), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRemoveField), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRestoreField), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLinkCustomField)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawBorder = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.StandaloneBarDockControl2
        Me.Bar2.Text = "Custom 3"
        '
        'tsbAddField
        '
        Me.tsbAddField.Caption = "Add Field"
        Me.tsbAddField.Id = 3
        Me.tsbAddField.ImageOptions.Image = CType(resources.GetObject("tsbAddField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbAddField.ImageOptions.LargeImage = CType(resources.GetObject("tsbAddField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbAddField.Name = "tsbAddField"
        '
        'tsbRemoveField
        '
        Me.tsbRemoveField.Caption = "Remove Field"
        Me.tsbRemoveField.Id = 4
        Me.tsbRemoveField.ImageOptions.Image = CType(resources.GetObject("tsbRemoveField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRemoveField.ImageOptions.LargeImage = CType(resources.GetObject("tsbRemoveField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRemoveField.Name = "tsbRemoveField"
        '
        'tsbRestoreField
        '
        Me.tsbRestoreField.Caption = "Restore a Field"
        Me.tsbRestoreField.Id = 5
        Me.tsbRestoreField.ImageOptions.Image = CType(resources.GetObject("tsbRestoreField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRestoreField.ImageOptions.LargeImage = CType(resources.GetObject("tsbRestoreField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRestoreField.Name = "tsbRestoreField"
        '
        'StandaloneBarDockControl2
        '
        Me.StandaloneBarDockControl2.CausesValidation = False
        Me.StandaloneBarDockControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl2.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl2.Manager = Me.BarManager1
        Me.StandaloneBarDockControl2.Name = "StandaloneBarDockControl2"
        Me.StandaloneBarDockControl2.Size = New System.Drawing.Size(608, 28)
        Me.StandaloneBarDockControl2.Text = "StandaloneBarDockControl2"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 2"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReload, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DisableClose = True
        Me.Bar3.OptionsBar.DisableCustomization = True
        Me.Bar3.OptionsBar.DrawBorder = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar3.Text = "Custom 2"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Fact Sheet Item"
        Me.tsbEdit.Id = 0
        Me.tsbEdit.ImageOptions.Image = CType(resources.GetObject("tsbEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageOptions.LargeImage = CType(resources.GetObject("tsbEdit.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbReload
        '
        Me.tsbReload.Caption = "Reload"
        Me.tsbReload.Id = 1
        Me.tsbReload.ImageOptions.Image = CType(resources.GetObject("tsbReload.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbReload.ImageOptions.LargeImage = CType(resources.GetObject("tsbReload.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbReload.Name = "tsbReload"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Fact Sheet"
        Me.tsbPrint.Id = 2
        Me.tsbPrint.ImageOptions.Image = CType(resources.GetObject("tsbPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 4"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbMain)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 4"
        '
        'sbMain
        '
        Me.sbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbMain.Id = 11
        Me.sbMain.Name = "sbMain"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(614, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 578)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(614, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 578)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(614, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 578)
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 6
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemPictureEdit1
        Me.BarEditItem2.Id = 7
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem1.Caption = " - custom field"
        Me.BarStaticItem1.Id = 8
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Edit = Me.RepositoryItemPictureEdit2
        Me.BarEditItem3.Id = 9
        Me.BarEditItem3.ImageOptions.Image = CType(resources.GetObject("BarEditItem3.ImageOptions.Image"), System.Drawing.Image)
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemPictureEdit2
        '
        Me.RepositoryItemPictureEdit2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.RepositoryItemPictureEdit2.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.RepositoryItemPictureEdit2.InitialImageOptions.Image = CType(resources.GetObject("RepositoryItemPictureEdit2.InitialImageOptions.Image"), System.Drawing.Image)
        Me.RepositoryItemPictureEdit2.Name = "RepositoryItemPictureEdit2"
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Edit = Me.RepositoryItemImageEdit1
        Me.BarEditItem4.Id = 10
        Me.BarEditItem4.ImageOptions.Image = CType(resources.GetObject("BarEditItem4.ImageOptions.Image"), System.Drawing.Image)
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpFactSheet
        Me.tabMain.Size = New System.Drawing.Size(614, 578)
        Me.tabMain.TabIndex = 8
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpFactSheet, Me.tpPreferences, Me.tpClientSettings})
        '
        'tpFactSheet
        '
        Me.tpFactSheet.Controls.Add(Me.gcFactSheet)
        Me.tpFactSheet.Controls.Add(Me.StandaloneBarDockControl1)
        Me.tpFactSheet.ImageOptions.Image = CType(resources.GetObject("tpFactSheet.ImageOptions.Image"), System.Drawing.Image)
        Me.tpFactSheet.Name = "tpFactSheet"
        Me.tpFactSheet.Size = New System.Drawing.Size(608, 547)
        Me.tpFactSheet.Text = "Fact Sheet"
        '
        'gcFactSheet
        '
        Me.gcFactSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcFactSheet.Location = New System.Drawing.Point(0, 28)
        Me.gcFactSheet.MainView = Me.gvFactSheet
        Me.gcFactSheet.MenuManager = Me.BarManager1
        Me.gcFactSheet.Name = "gcFactSheet"
        Me.gcFactSheet.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit2, Me.RepositoryItemRichTextEdit1})
        Me.gcFactSheet.Size = New System.Drawing.Size(608, 519)
        Me.gcFactSheet.TabIndex = 3
        Me.gcFactSheet.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFactSheet})
        '
        'gvFactSheet
        '
        Me.gvFactSheet.AutoFillColumn = Me.colFSValue
        Me.gvFactSheet.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFSField, Me.colFSValue})
        Me.gvFactSheet.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvFactSheet.GridControl = Me.gcFactSheet
        Me.gvFactSheet.Name = "gvFactSheet"
        Me.gvFactSheet.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFactSheet.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFactSheet.OptionsDetail.EnableMasterViewMode = False
        Me.gvFactSheet.OptionsView.ColumnAutoWidth = False
        Me.gvFactSheet.OptionsView.EnableAppearanceOddRow = True
        Me.gvFactSheet.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvFactSheet.OptionsView.ShowGroupPanel = False
        Me.gvFactSheet.OptionsView.ShowIndicator = False
        '
        'colFSValue
        '
        Me.colFSValue.Caption = "Value"
        Me.colFSValue.FieldName = "Value"
        Me.colFSValue.Name = "colFSValue"
        Me.colFSValue.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFSValue.OptionsColumn.ReadOnly = True
        Me.colFSValue.Visible = True
        Me.colFSValue.VisibleIndex = 1
        '
        'colFSField
        '
        Me.colFSField.Caption = "Field"
        Me.colFSField.ColumnEdit = Me.RepositoryItemRichTextEdit1
        Me.colFSField.FieldName = "CFField"
        Me.colFSField.Name = "colFSField"
        Me.colFSField.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFSField.Visible = True
        Me.colFSField.VisibleIndex = 0
        '
        'RepositoryItemRichTextEdit1
        '
        Me.RepositoryItemRichTextEdit1.DocumentFormat = DevExpress.XtraRichEdit.DocumentFormat.Html
        Me.RepositoryItemRichTextEdit1.Name = "RepositoryItemRichTextEdit1"
        Me.RepositoryItemRichTextEdit1.OptionsVerticalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
        Me.RepositoryItemRichTextEdit1.ReadOnly = True
        Me.RepositoryItemRichTextEdit1.ShowCaretInReadOnly = False
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'tpPreferences
        '
        Me.tpPreferences.Controls.Add(Me.gcPreferences)
        Me.tpPreferences.ImageOptions.Image = CType(resources.GetObject("tpPreferences.ImageOptions.Image"), System.Drawing.Image)
        Me.tpPreferences.Name = "tpPreferences"
        Me.tpPreferences.Size = New System.Drawing.Size(608, 547)
        Me.tpPreferences.Text = "My Preferences"
        '
        'gcPreferences
        '
        Me.gcPreferences.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcPreferences.Location = New System.Drawing.Point(0, 0)
        Me.gcPreferences.MainView = Me.gvPreferences
        Me.gcPreferences.MenuManager = Me.BarManager1
        Me.gcPreferences.Name = "gcPreferences"
        Me.gcPreferences.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemRichTextEdit2, Me.chkDisplayOnFS, Me.chkDisplayOnDB, Me.chkPrintWithFactSheet})
        Me.gcPreferences.Size = New System.Drawing.Size(608, 547)
        Me.gcPreferences.TabIndex = 3
        Me.gcPreferences.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvPreferences})
        '
        'gvPreferences
        '
        Me.gvPreferences.AutoFillColumn = Me.colPField
        Me.gvPreferences.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPField, Me.colPShowOnFS, Me.colPShowOnDB, Me.colPPrintOnFS})
        Me.gvPreferences.GridControl = Me.gcPreferences
        Me.gvPreferences.Name = "gvPreferences"
        Me.gvPreferences.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvPreferences.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvPreferences.OptionsDetail.EnableMasterViewMode = False
        Me.gvPreferences.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvPreferences.OptionsView.ColumnAutoWidth = False
        Me.gvPreferences.OptionsView.EnableAppearanceOddRow = True
        Me.gvPreferences.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvPreferences.OptionsView.ShowGroupPanel = False
        Me.gvPreferences.OptionsView.ShowIndicator = False
        '
        'colPField
        '
        Me.colPField.Caption = "Field"
        Me.colPField.ColumnEdit = Me.RepositoryItemRichTextEdit2
        Me.colPField.FieldName = "CFField"
        Me.colPField.Name = "colPField"
        Me.colPField.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPField.Visible = True
        Me.colPField.VisibleIndex = 0
        Me.colPField.Width = 293
        '
        'RepositoryItemRichTextEdit2
        '
        Me.RepositoryItemRichTextEdit2.DocumentFormat = DevExpress.XtraRichEdit.DocumentFormat.Html
        Me.RepositoryItemRichTextEdit2.Name = "RepositoryItemRichTextEdit2"
        Me.RepositoryItemRichTextEdit2.OptionsVerticalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
        Me.RepositoryItemRichTextEdit2.ReadOnly = True
        Me.RepositoryItemRichTextEdit2.ShowCaretInReadOnly = False
        '
        'colPShowOnFS
        '
        Me.colPShowOnFS.AppearanceCell.Options.UseTextOptions = True
        Me.colPShowOnFS.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPShowOnFS.AppearanceHeader.Options.UseTextOptions = True
        Me.colPShowOnFS.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPShowOnFS.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.colPShowOnFS.Caption = "Display On Fact Sheet"
        Me.colPShowOnFS.ColumnEdit = Me.chkDisplayOnFS
        Me.colPShowOnFS.FieldName = "ShowOnFactSheet"
        Me.colPShowOnFS.Name = "colPShowOnFS"
        Me.colPShowOnFS.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPShowOnFS.Visible = True
        Me.colPShowOnFS.VisibleIndex = 1
        '
        'chkDisplayOnFS
        '
        Me.chkDisplayOnFS.AutoHeight = False
        Me.chkDisplayOnFS.Name = "chkDisplayOnFS"
        '
        'colPShowOnDB
        '
        Me.colPShowOnDB.AppearanceCell.Options.UseTextOptions = True
        Me.colPShowOnDB.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPShowOnDB.AppearanceHeader.Options.UseTextOptions = True
        Me.colPShowOnDB.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPShowOnDB.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.colPShowOnDB.Caption = "Display On Dashboard"
        Me.colPShowOnDB.ColumnEdit = Me.chkDisplayOnDB
        Me.colPShowOnDB.FieldName = "ShowOnDashboard"
        Me.colPShowOnDB.Name = "colPShowOnDB"
        Me.colPShowOnDB.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPShowOnDB.Visible = True
        Me.colPShowOnDB.VisibleIndex = 2
        '
        'chkDisplayOnDB
        '
        Me.chkDisplayOnDB.AutoHeight = False
        Me.chkDisplayOnDB.Name = "chkDisplayOnDB"
        '
        'colPPrintOnFS
        '
        Me.colPPrintOnFS.AppearanceCell.Options.UseTextOptions = True
        Me.colPPrintOnFS.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPPrintOnFS.AppearanceHeader.Options.UseTextOptions = True
        Me.colPPrintOnFS.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPPrintOnFS.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.colPPrintOnFS.Caption = "Print with Fact Sheet"
        Me.colPPrintOnFS.ColumnEdit = Me.chkPrintWithFactSheet
        Me.colPPrintOnFS.FieldName = "PrintOnFactSheet"
        Me.colPPrintOnFS.Name = "colPPrintOnFS"
        Me.colPPrintOnFS.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPPrintOnFS.Visible = True
        Me.colPPrintOnFS.VisibleIndex = 3
        '
        'chkPrintWithFactSheet
        '
        Me.chkPrintWithFactSheet.AutoHeight = False
        Me.chkPrintWithFactSheet.Name = "chkPrintWithFactSheet"
        '
        'tpClientSettings
        '
        Me.tpClientSettings.Controls.Add(Me.gcClientSettings)
        Me.tpClientSettings.Controls.Add(Me.StandaloneBarDockControl2)
        Me.tpClientSettings.ImageOptions.Image = CType(resources.GetObject("tpClientSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.tpClientSettings.Name = "tpClientSettings"
        Me.tpClientSettings.Size = New System.Drawing.Size(608, 547)
        Me.tpClientSettings.Text = "Client Settings"
        '
        'gcClientSettings
        '
        Me.gcClientSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcClientSettings.Location = New System.Drawing.Point(0, 28)
        Me.gcClientSettings.MainView = Me.gvClientSettings
        Me.gcClientSettings.MenuManager = Me.BarManager1
        Me.gcClientSettings.Name = "gcClientSettings"
        Me.gcClientSettings.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemRichTextEdit3, Me.chkDashboard, Me.chkMobile, Me.chkAPI, Me.chkShow})
        Me.gcClientSettings.Size = New System.Drawing.Size(608, 519)
        Me.gcClientSettings.TabIndex = 4
        Me.gcClientSettings.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvClientSettings})
        '
        'gvClientSettings
        '
        Me.gvClientSettings.AutoFillColumn = Me.colSField
        Me.gvClientSettings.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSField, Me.colSDashboard, Me.colSMobile, Me.colSAPI, Me.colSShow})
        Me.gvClientSettings.GridControl = Me.gcClientSettings
        Me.gvClientSettings.Name = "gvClientSettings"
        Me.gvClientSettings.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvClientSettings.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvClientSettings.OptionsDetail.EnableMasterViewMode = False
        Me.gvClientSettings.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvClientSettings.OptionsView.ColumnAutoWidth = False
        Me.gvClientSettings.OptionsView.EnableAppearanceOddRow = True
        Me.gvClientSettings.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvClientSettings.OptionsView.ShowGroupPanel = False
        Me.gvClientSettings.OptionsView.ShowIndicator = False
        '
        'colSField
        '
        Me.colSField.Caption = "Field"
        Me.colSField.ColumnEdit = Me.RepositoryItemRichTextEdit3
        Me.colSField.FieldName = "CFField"
        Me.colSField.Name = "colSField"
        Me.colSField.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSField.Visible = True
        Me.colSField.VisibleIndex = 0
        Me.colSField.Width = 293
        '
        'RepositoryItemRichTextEdit3
        '
        Me.RepositoryItemRichTextEdit3.DocumentFormat = DevExpress.XtraRichEdit.DocumentFormat.Html
        Me.RepositoryItemRichTextEdit3.Name = "RepositoryItemRichTextEdit3"
        Me.RepositoryItemRichTextEdit3.OptionsVerticalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
        Me.RepositoryItemRichTextEdit3.ReadOnly = True
        Me.RepositoryItemRichTextEdit3.ShowCaretInReadOnly = False
        '
        'colSDashboard
        '
        Me.colSDashboard.AppearanceCell.Options.UseTextOptions = True
        Me.colSDashboard.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSDashboard.AppearanceHeader.Options.UseTextOptions = True
        Me.colSDashboard.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSDashboard.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.colSDashboard.Caption = "Dashboard"
        Me.colSDashboard.ColumnEdit = Me.chkDashboard
        Me.colSDashboard.FieldName = "Dashboard"
        Me.colSDashboard.Name = "colSDashboard"
        Me.colSDashboard.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSDashboard.Visible = True
        Me.colSDashboard.VisibleIndex = 1
        '
        'chkDashboard
        '
        Me.chkDashboard.AutoHeight = False
        Me.chkDashboard.Name = "chkDashboard"
        '
        'colSMobile
        '
        Me.colSMobile.AppearanceCell.Options.UseTextOptions = True
        Me.colSMobile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSMobile.AppearanceHeader.Options.UseTextOptions = True
        Me.colSMobile.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSMobile.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.colSMobile.Caption = "Mobile"
        Me.colSMobile.ColumnEdit = Me.chkMobile
        Me.colSMobile.FieldName = "Mobile"
        Me.colSMobile.Name = "colSMobile"
        Me.colSMobile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSMobile.Visible = True
        Me.colSMobile.VisibleIndex = 2
        '
        'chkMobile
        '
        Me.chkMobile.AutoHeight = False
        Me.chkMobile.Name = "chkMobile"
        '
        'colSAPI
        '
        Me.colSAPI.AppearanceCell.Options.UseTextOptions = True
        Me.colSAPI.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSAPI.AppearanceHeader.Options.UseTextOptions = True
        Me.colSAPI.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSAPI.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.colSAPI.Caption = "API"
        Me.colSAPI.ColumnEdit = Me.chkAPI
        Me.colSAPI.FieldName = "API"
        Me.colSAPI.Name = "colSAPI"
        Me.colSAPI.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSAPI.Visible = True
        Me.colSAPI.VisibleIndex = 3
        '
        'chkAPI
        '
        Me.chkAPI.AutoHeight = False
        Me.chkAPI.Name = "chkAPI"
        '
        'colSShow
        '
        Me.colSShow.AppearanceCell.Options.UseTextOptions = True
        Me.colSShow.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSShow.AppearanceHeader.Options.UseTextOptions = True
        Me.colSShow.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSShow.Caption = "Show"
        Me.colSShow.ColumnEdit = Me.chkShow
        Me.colSShow.FieldName = "Show"
        Me.colSShow.Name = "colSShow"
        Me.colSShow.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSShow.Visible = True
        Me.colSShow.VisibleIndex = 4
        '
        'chkShow
        '
        Me.chkShow.AutoHeight = False
        Me.chkShow.Name = "chkShow"
        '
        'tsbLinkCustomField
        '
        Me.tsbLinkCustomField.Caption = "Link a Custom Field"
        Me.tsbLinkCustomField.Id = 12
        Me.tsbLinkCustomField.ImageOptions.Image = CType(resources.GetObject("tsbLinkCustomField.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbLinkCustomField.ImageOptions.LargeImage = CType(resources.GetObject("tsbLinkCustomField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbLinkCustomField.Name = "tsbLinkCustomField"
        '
        'frmFactSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 603)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFactSheet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fact Sheet"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpFactSheet.ResumeLayout(False)
        CType(Me.gcFactSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFactSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPreferences.ResumeLayout(False)
        CType(Me.gcPreferences, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvPreferences, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayOnFS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayOnDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintWithFactSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpClientSettings.ResumeLayout(False)
        CType(Me.gcClientSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvClientSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDashboard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents StandaloneBarDockControl2 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbAddField As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRemoveField As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRestoreField As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpClientSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpFactSheet As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpPreferences As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPictureEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents gcFactSheet As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFactSheet As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFSValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFSField As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemRichTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents gcPreferences As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvPreferences As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPField As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemRichTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents colPShowOnFS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPShowOnDB As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPPrintOnFS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkDisplayOnFS As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkDisplayOnDB As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkPrintWithFactSheet As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents gcClientSettings As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvClientSettings As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colSField As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemRichTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents colSDashboard As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkDashboard As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colSMobile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkMobile As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colSAPI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkAPI As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colSShow As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkShow As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents tsbLinkCustomField As DevExpress.XtraBars.BarButtonItem
End Class
