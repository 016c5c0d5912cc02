<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDXClientContacts
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXClientContacts))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbView = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowHideExpired = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.cboContactGroupsEI = New DevExpress.XtraBars.BarEditItem()
        Me.cboContactGroups = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboContactGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbView, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbShowHideExpired, Me.BarStaticItem1, Me.BarEditItem1, Me.cboContactGroupsEI, Me.tsbPrint, Me.tsbEmail})
        Me.BarManager1.MaxItemId = 10
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.cboContactGroups})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowHideExpired, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cboContactGroupsEI), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEmail)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbView
        '
        Me.tsbView.Caption = "View Client Contact"
        Me.tsbView.Glyph = CType(resources.GetObject("tsbView.Glyph"), System.Drawing.Image)
        Me.tsbView.Id = 0
        Me.tsbView.LargeGlyph = CType(resources.GetObject("tsbView.LargeGlyph"), System.Drawing.Image)
        Me.tsbView.Name = "tsbView"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Client Contact"
        Me.tsbNew.Glyph = CType(resources.GetObject("tsbNew.Glyph"), System.Drawing.Image)
        Me.tsbNew.Id = 1
        Me.tsbNew.LargeGlyph = CType(resources.GetObject("tsbNew.LargeGlyph"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Client Contact"
        Me.tsbEdit.Glyph = CType(resources.GetObject("tsbEdit.Glyph"), System.Drawing.Image)
        Me.tsbEdit.Id = 2
        Me.tsbEdit.LargeGlyph = CType(resources.GetObject("tsbEdit.LargeGlyph"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Client Contact"
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 3
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbShowHideExpired
        '
        Me.tsbShowHideExpired.Caption = "Show Expired Client Contacts"
        Me.tsbShowHideExpired.Glyph = CType(resources.GetObject("tsbShowHideExpired.Glyph"), System.Drawing.Image)
        Me.tsbShowHideExpired.Id = 4
        Me.tsbShowHideExpired.LargeGlyph = CType(resources.GetObject("tsbShowHideExpired.LargeGlyph"), System.Drawing.Image)
        Me.tsbShowHideExpired.Name = "tsbShowHideExpired"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Caption = "Filter:"
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'cboContactGroupsEI
        '
        Me.cboContactGroupsEI.AutoFillWidthInMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.cboContactGroupsEI.Caption = "Client Contact Groups"
        Me.cboContactGroupsEI.Edit = Me.cboContactGroups
        Me.cboContactGroupsEI.Id = 7
        Me.cboContactGroupsEI.Name = "cboContactGroupsEI"
        Me.cboContactGroupsEI.Size = New System.Drawing.Size(130, 0)
        '
        'cboContactGroups
        '
        Me.cboContactGroups.AutoHeight = False
        Me.cboContactGroups.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboContactGroups.Name = "cboContactGroups"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 8
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsbEmail
        '
        Me.tsbEmail.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbEmail.Caption = "Email"
        Me.tsbEmail.Glyph = CType(resources.GetObject("tsbEmail.Glyph"), System.Drawing.Image)
        Me.tsbEmail.Id = 9
        Me.tsbEmail.LargeGlyph = CType(resources.GetObject("tsbEmail.LargeGlyph"), System.Drawing.Image)
        Me.tsbEmail.Name = "tsbEmail"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(569, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 246)
        Me.barDockControlBottom.Size = New System.Drawing.Size(569, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 246)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(569, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 246)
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
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(569, 246)
        Me.gcMain.TabIndex = 4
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
        Me.gvMain.OptionsDetail.EnableMasterViewMode = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(196, 117)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 9
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("hide_16x16.png", "images/actions/hide_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/hide_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "hide_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("show_16x16.png", "images/actions/show_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/show_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "show_16x16.png")
        '
        'frmDXClientContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmDXClientContacts"
        Me.Size = New System.Drawing.Size(569, 277)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboContactGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowHideExpired As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents cboContactGroupsEI As DevExpress.XtraBars.BarEditItem
    Friend WithEvents cboContactGroups As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents lblProgress As ControlsLib.DJProgressLabel
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
End Class
