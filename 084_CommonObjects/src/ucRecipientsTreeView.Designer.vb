<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRecipientsTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        tvMain = New ControlsLib.DJTreeView()
        components = New System.ComponentModel.Container()
        BarManager1 = New DevExpress.XtraBars.BarManager(components)
        tsMain = New DevExpress.XtraBars.Bar()
        tsbToggleRoles = New DevExpress.XtraBars.BarCheckItem()
        tsbExpand = New DevExpress.XtraBars.BarButtonItem()
        tsbCollapse = New DevExpress.XtraBars.BarButtonItem()
        barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        CType(tvMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(BarManager1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' TreeListColumn1
        ' 
        TreeListColumn1.Caption = " "
        TreeListColumn1.FieldName = "TreeListColumn1"
        TreeListColumn1.MinWidth = 34
        TreeListColumn1.Name = "TreeListColumn1"
        TreeListColumn1.Visible = True
        TreeListColumn1.VisibleIndex = 0
        ' 
        ' tvMain
        ' 
        tvMain.AllowDragDrop = False
        tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {TreeListColumn1})
        tvMain.Dock = DockStyle.Fill
        tvMain.Location = New Point(0, 31)
        tvMain.Name = "tvMain"
        tvMain.OptionsBehavior.Editable = False
        tvMain.OptionsBehavior.KeepSelectedOnClick = False
        tvMain.OptionsCustomization.AllowBandMoving = False
        tvMain.OptionsCustomization.AllowBandResizing = False
        tvMain.OptionsCustomization.AllowColumnMoving = False
        tvMain.OptionsCustomization.AllowColumnResizing = False
        tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        tvMain.OptionsSelection.SelectNodesOnRightClick = True
        tvMain.OptionsView.EnableAppearanceOddRow = True
        tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        tvMain.OptionsView.ShowCheckBoxes = True
        tvMain.OptionsView.ShowColumns = False
        tvMain.OptionsView.ShowIndicator = False
        tvMain.RowHeight = 22
        tvMain.SelectedNode = Nothing
        tvMain.SelectedNodes = Nothing
        tvMain.Size = New Size(194, 240)
        tvMain.TabIndex = 0
        ' 
        ' BarManager1
        ' 
        BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {tsMain})
        BarManager1.DockControls.Add(barDockControlTop)
        BarManager1.DockControls.Add(barDockControlBottom)
        BarManager1.DockControls.Add(barDockControlLeft)
        BarManager1.DockControls.Add(barDockControlRight)
        BarManager1.Form = Me
        BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {tsbDelete, tsbExpand, tsbCollapse, tsbToggleRoles})
        BarManager1.MaxItemId = 4
        ' 
        ' tsMain
        ' 
        tsMain.BarName = "Tools"
        tsMain.DockCol = 0
        tsMain.DockRow = 0
        tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tsbToggleRoles), New DevExpress.XtraBars.LinkPersistInfo(tsbExpand, True), New DevExpress.XtraBars.LinkPersistInfo(tsbCollapse)})
        tsMain.OptionsBar.AllowQuickCustomization = False
        tsMain.OptionsBar.DisableCustomization = True
        tsMain.OptionsBar.DrawDragBorder = False
        tsMain.OptionsBar.UseWholeRow = True
        tsMain.Text = "Tools"
        ' 
        ' tsbToggleRoles
        ' 
        tsbToggleRoles.BindableChecked = True
        tsbToggleRoles.Caption = "Toggle User Roles"
        tsbToggleRoles.Checked = True
        tsbToggleRoles.Id = 3
        tsbToggleRoles.ImageUri.Uri = "ListMultilevel"
        tsbToggleRoles.Name = "tsbToggleRoles"
        ' 
        ' tsbExpand
        ' 
        tsbExpand.Caption = "Expand All"
        tsbExpand.Id = 1
        tsbExpand.ImageUri.Uri = "ZoomIn"
        tsbExpand.Name = "tsbExpand"
        ' 
        ' tsbCollapse
        ' 
        tsbCollapse.Caption = "Collapse All"
        tsbCollapse.Id = 2
        tsbCollapse.ImageUri.Uri = "ZoomOut"
        tsbCollapse.Name = "tsbCollapse"
        ' 
        ' barDockControlTop
        ' 
        barDockControlTop.CausesValidation = False
        barDockControlTop.Dock = DockStyle.Top
        barDockControlTop.Location = New Point(0, 0)
        barDockControlTop.Size = New Size(194, 31)
        ' 
        ' barDockControlBottom
        ' 
        barDockControlBottom.CausesValidation = False
        barDockControlBottom.Dock = DockStyle.Bottom
        barDockControlBottom.Location = New Point(0, 271)
        barDockControlBottom.Size = New Size(194, 0)
        ' 
        ' barDockControlLeft
        ' 
        barDockControlLeft.CausesValidation = False
        barDockControlLeft.Dock = DockStyle.Left
        barDockControlLeft.Location = New Point(0, 31)
        barDockControlLeft.Size = New Size(0, 240)
        ' 
        ' barDockControlRight
        ' 
        barDockControlRight.CausesValidation = False
        barDockControlRight.Dock = DockStyle.Right
        barDockControlRight.Location = New Point(194, 31)
        barDockControlRight.Size = New Size(0, 240)
        ' 
        ' tsbDelete
        ' 
        tsbDelete.Caption = "Hide Roles"
        tsbDelete.Id = 0
        tsbDelete.ImageUri.Uri = "ListMultilevel"
        tsbDelete.Name = "tsbDelete"
        ' 
        ' ucRecipientsTreeView
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(tvMain)
        Controls.Add(barDockControlLeft)
        Controls.Add(barDockControlRight)
        Controls.Add(barDockControlBottom)
        Controls.Add(barDockControlTop)
        Name = "ucRecipientsTreeView"
        Size = New Size(194, 271)
        CType(tvMain, ComponentModel.ISupportInitialize).EndInit()
        CType(BarManager1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents tsMain As DevExpress.XtraBars.Bar
    Private WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbExpand As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbCollapse As DevExpress.XtraBars.BarButtonItem
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents tsbToggleRoles As DevExpress.XtraBars.BarCheckItem
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
