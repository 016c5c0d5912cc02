<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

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
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.ToolStrip2 = New ControlsLib.DJToolStrip()
        Me.tsbChangeAccounting = New System.Windows.Forms.ToolStripButton()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlBack = New DevExpress.XtraEditors.PanelControl()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiAccountingSetup = New DevExpress.XtraBars.BarButtonItem()
        Me.AccountingSetup = New DevExpress.XtraBars.Bar()
        Me.bbiManagementSetup = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSetupReport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBack.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, -28)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(266, 31)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(266, 29)
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip2.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(150, 150)
        Me.ToolStrip2.TabIndex = 0
        '
        'tsbChangeAccounting
        '
        Me.tsbChangeAccounting.Name = "tsbChangeAccounting"
        Me.tsbChangeAccounting.Size = New System.Drawing.Size(23, 23)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, -28)
        Me.BarDockControl6.Manager = Nothing
        Me.BarDockControl6.Size = New System.Drawing.Size(213, 31)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl10.Manager = Nothing
        Me.BarDockControl10.Size = New System.Drawing.Size(213, 29)
        '
        'pnlMain
        '
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(213, 306)
        Me.pnlMain.TabIndex = 1
        '
        'pnlBack
        '
        Me.pnlBack.Controls.Add(Me.pnlMain)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(266, 294)
        Me.pnlBack.TabIndex = 1
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.AccountingSetup})
        Me.BarManager1.DockControls.Add(Me.BarDockControl13)
        Me.BarManager1.DockControls.Add(Me.BarDockControl14)
        Me.BarManager1.DockControls.Add(Me.BarDockControl15)
        Me.BarManager1.DockControls.Add(Me.BarDockControl16)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiAccountingSetup, Me.bbiManagementSetup, Me.bbiSetupReport})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAccountingSetup)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'bbiAccountingSetup
        '
        Me.bbiAccountingSetup.Caption = "Accounting Setup"
        Me.bbiAccountingSetup.Id = 0
        Me.bbiAccountingSetup.ImageOptions.ImageUri.Uri = "BringToFrontOfText"
        Me.bbiAccountingSetup.Name = "bbiAccountingSetup"
        Me.bbiAccountingSetup.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'AccountingSetup
        '
        Me.AccountingSetup.BarName = "Accounting"
        Me.AccountingSetup.DockCol = 0
        Me.AccountingSetup.DockRow = 0
        Me.AccountingSetup.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.AccountingSetup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiManagementSetup), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSetupReport)})
        Me.AccountingSetup.OptionsBar.AllowQuickCustomization = False
        Me.AccountingSetup.OptionsBar.DisableCustomization = True
        Me.AccountingSetup.OptionsBar.DrawDragBorder = False
        Me.AccountingSetup.OptionsBar.UseWholeRow = True
        Me.AccountingSetup.Text = "Accounting"
        '
        'bbiManagementSetup
        '
        Me.bbiManagementSetup.Caption = "Management Setup"
        Me.bbiManagementSetup.Id = 1
        Me.bbiManagementSetup.ImageOptions.ImageUri.Uri = "BringToFrontOfText"
        Me.bbiManagementSetup.Name = "bbiManagementSetup"
        Me.bbiManagementSetup.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiSetupReport
        '
        Me.bbiSetupReport.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiSetupReport.Caption = "Setup Checklist"
        Me.bbiSetupReport.Hint = "Setup Checklist"
        Me.bbiSetupReport.Id = 2
        Me.bbiSetupReport.ImageOptions.ImageUri.Uri = "CustomizeGrid"
        Me.bbiSetupReport.Name = "bbiSetupReport"
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl13.Manager = Me.BarManager1
        Me.BarDockControl13.Size = New System.Drawing.Size(266, 0)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl14.Location = New System.Drawing.Point(0, 294)
        Me.BarDockControl14.Manager = Me.BarManager1
        Me.BarDockControl14.Size = New System.Drawing.Size(266, 62)
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl15.Manager = Me.BarManager1
        Me.BarDockControl15.Size = New System.Drawing.Size(0, 294)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl16.Location = New System.Drawing.Point(266, 0)
        Me.BarDockControl16.Manager = Me.BarManager1
        Me.BarDockControl16.Size = New System.Drawing.Size(0, 294)
        '
        'frmClientInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.BarDockControl15)
        Me.Controls.Add(Me.BarDockControl16)
        Me.Controls.Add(Me.BarDockControl14)
        Me.Controls.Add(Me.BarDockControl13)
        Me.Name = "frmClientInfo"
        Me.Size = New System.Drawing.Size(266, 356)
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBack.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlBack As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tsbSetupReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As ControlsLib.DJToolStrip
    Friend WithEvents tsbChangeAccounting As System.Windows.Forms.ToolStripButton
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiAccountingSetup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AccountingSetup As DevExpress.XtraBars.Bar
    Friend WithEvents bbiManagementSetup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSetupReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl14 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
End Class
