<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMgmtClientListing
    Inherits Common_Objects.ToolboxBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMgmtClientListing))
        Me.treeMain = New ControlsLib.DJTreeView()
        Me.colDisplayName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.toolbar = New DevExpress.XtraBars.Bar()
        Me.tsbShowHide = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbHierarchicalView = New DevExpress.XtraBars.BarCheckItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.treeMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeMain
        '
        Me.treeMain.AllowDragDrop = False
        Me.treeMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDisplayName})
        Me.treeMain.Location = New System.Drawing.Point(0, 0)
        Me.treeMain.Name = "treeMain"
        Me.treeMain.OptionsBehavior.AllowRecursiveNodeChecking = False
        Me.treeMain.OptionsCustomization.AllowBandMoving = False
        Me.treeMain.OptionsCustomization.AllowBandResizing = False
        Me.treeMain.OptionsCustomization.AllowColumnMoving = False
        Me.treeMain.OptionsCustomization.AllowColumnResizing = False
        Me.treeMain.OptionsCustomization.AllowQuickHideColumns = False
        Me.treeMain.OptionsCustomization.ShowBandsInCustomizationForm = False
        Me.treeMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.treeMain.OptionsSelection.KeepSelectedOnClick = True
        Me.treeMain.OptionsSelection.EnableAppearanceFocusedRow = True
        Me.treeMain.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.[Default]
        Me.treeMain.OptionsView.EnableAppearanceEvenRow = True
        Me.treeMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        Me.treeMain.OptionsView.ShowColumns = False
        Me.treeMain.OptionsView.ShowHorzLines = False
        Me.treeMain.OptionsView.ShowIndicator = False
        Me.treeMain.OptionsView.AnimationType = DevExpress.XtraTreeList.TreeListAnimationType.AnimateAllContent
        Me.treeMain.OptionsView.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.Percent50
        Me.treeMain.RowHeight = 22
        Me.treeMain.Size = New System.Drawing.Size(540, 369)
        Me.treeMain.TabIndex = 5
        Me.treeMain.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'colDisplayName
        '
        Me.colDisplayName.FieldName = "Display Name"
        Me.colDisplayName.MinWidth = 34
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.Visible = True
        Me.colDisplayName.VisibleIndex = 0
        Me.colDisplayName.Width = 34
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.toolbar})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbShowHide, Me.tsbHierarchicalView})
        Me.BarManager1.MaxItemId = 1
        '
        'toolbar
        '
        Me.toolbar.BarName = "Tools"
        Me.toolbar.DockCol = 0
        Me.toolbar.DockRow = 0
        Me.toolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.toolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowHide), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHierarchicalView)})
        Me.toolbar.OptionsBar.AllowQuickCustomization = False
        Me.toolbar.OptionsBar.DisableClose = True
        Me.toolbar.OptionsBar.DisableCustomization = True
        Me.toolbar.OptionsBar.DrawDragBorder = False
        Me.toolbar.OptionsBar.UseWholeRow = True
        Me.toolbar.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.toolbar.Text = "Tools"
        '
        'tsbShowHide
        '
        Me.tsbShowHide.Caption = "Show Inactive Clients"
        Me.tsbShowHide.Id = 0
        Me.tsbShowHide.ImageOptions.Image = CType(resources.GetObject("tsbShowHide.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowHide.ImageOptions.ImageUri.Uri = "Hide;Size16x16"
        Me.tsbShowHide.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowHide.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowHide.Name = "tsbShowHide"
        '
        'tsbHierarchicalView
        '
        Me.tsbHierarchicalView.Caption = "Enable Hirerchy"
        Me.tsbHierarchicalView.Id = 1
        Me.tsbHierarchicalView.ImageOptions.Image = CType(resources.GetObject("tsbShowHideHierarchicalView.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbHierarchicalView.ImageOptions.ImageUri.Uri = "ListMultilevel;Size16x16"
        Me.tsbHierarchicalView.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowHideHierarchicalView.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbHierarchicalView.Name = "tsbHierarchicalView"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 369)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(540, 27)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(540, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 396)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(540, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 396)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(540, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 396)
        '
        'frmMgmtClientListing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.treeMain)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimumSize = New System.Drawing.Size(200, 162)
        Me.Name = "frmMgmtClientListing"
        Me.Size = New System.Drawing.Size(540, 396)
        CType(Me.treeMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents treeMain As ControlsLib.DJTreeView
    Friend WithEvents colDisplayName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents toolbar As DevExpress.XtraBars.Bar
    Friend WithEvents tsbShowHide As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHierarchicalView As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
