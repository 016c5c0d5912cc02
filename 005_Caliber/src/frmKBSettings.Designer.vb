<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKBSettings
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
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.components = New System.ComponentModel.Container()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMainDX = New DevExpress.XtraBars.Bar()
        Me.tsbOverrideDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCCRLinkDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvMain.OptionsCustomization.AllowBandMoving = False
        Me.tvMain.OptionsCustomization.AllowBandResizing = False
        Me.tvMain.OptionsCustomization.AllowChangeBandParent = True
        Me.tvMain.OptionsCustomization.AllowColumnMoving = False
        Me.tvMain.OptionsCustomization.AllowColumnResizing = False
        Me.tvMain.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowCheckBoxes = True
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(495, 216)
        Me.tvMain.TabIndex = 4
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
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(159, 102)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 93
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMainDX})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbOverrideDX, Me.tsbCCRLinkDX, Me.tsbPrintDX})
        Me.barMain.MaxItemId = 3
        '
        'tsMainDX
        '
        Me.tsMainDX.BarName = "Tools"
        Me.tsMainDX.DockCol = 0
        Me.tsMainDX.DockRow = 0
        Me.tsMainDX.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMainDX.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbOverrideDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCCRLinkDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintDX)})
        Me.tsMainDX.OptionsBar.AllowQuickCustomization = False
        Me.tsMainDX.OptionsBar.DisableCustomization = True
        Me.tsMainDX.OptionsBar.DrawDragBorder = False
        Me.tsMainDX.OptionsBar.UseWholeRow = True
        Me.tsMainDX.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMainDX.Text = "Tools"
        '
        'tsbOverrideDX
        '
        Me.tsbOverrideDX.Caption = "Override Settings"
        Me.tsbOverrideDX.Id = 0
        Me.tsbOverrideDX.ImageUri.Uri = "Replace"
        Me.tsbOverrideDX.Name = "tsbOverrideDX"
        '
        'tsbCCRLinkDX
        '
        Me.tsbCCRLinkDX.Caption = "CC&&R Link"
        Me.tsbCCRLinkDX.Id = 1
        Me.tsbCCRLinkDX.ImageUri.Uri = "Last"
        Me.tsbCCRLinkDX.Name = "tsbCCRLinkDX"
        '
        'tsbPrintDX
        '
        Me.tsbPrintDX.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintDX.Caption = "Print"
        Me.tsbPrintDX.Id = 2
        Me.tsbPrintDX.ImageUri.Uri = "Print"
        Me.tsbPrintDX.Name = "tsbPrintDX"
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMainContainer.Location = New System.Drawing.Point(0, 216)
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(495, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(495, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 246)
        Me.barDockControlBottom.Size = New System.Drawing.Size(495, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(495, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 246)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(495, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Size = New System.Drawing.Size(495, 31)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 246)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(495, 0)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 246)
        '
        'frmKBSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.tvMain)
        Me.Controls.Add(Me.tsMainContainer)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmKBSettings"
        Me.Size = New System.Drawing.Size(495, 246)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents lblProgress As ControlsLib.DJProgressLabel
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMainDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbOverrideDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbCCRLinkDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsMainContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
End Class
