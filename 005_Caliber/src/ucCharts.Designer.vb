<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucCharts

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle2 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle3 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle4 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle5 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Me.pnlParent = New DevExpress.XtraEditors.PanelControl()
        Me.pnlFlowCharts = New System.Windows.Forms.FlowLayoutPanel()
        Me.tsIconMenu = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbSettings = New System.Windows.Forms.ToolStripButton()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.chartViolations = New DevExpress.XtraCharts.ChartControl()
        Me.chartMaintenance = New DevExpress.XtraCharts.ChartControl()
        Me.chartArchitectures = New DevExpress.XtraCharts.ChartControl()
        Me.chartDelinquencies = New DevExpress.XtraCharts.ChartControl()
        Me.chartInvoices = New DevExpress.XtraCharts.ChartControl()
        Me.pnlEmpty = New System.Windows.Forms.Panel()
        Me.lnkEmpty = New ControlsLib.DJLinkLabel()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlParent.SuspendLayout()
        Me.pnlFlowCharts.SuspendLayout()
        Me.tsIconMenu.SuspendLayout()
        CType(Me.chartViolations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartArchitectures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEmpty.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlParent
        '
        Me.pnlParent.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlParent.Appearance.Options.UseBackColor = True
        Me.pnlParent.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlParent.Controls.Add(Me.tsIconMenu)
        Me.pnlParent.Controls.Add(Me.pnlFlowCharts)
        Me.pnlParent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlParent.Location = New System.Drawing.Point(0, 0)
        Me.pnlParent.Name = "pnlParent"
        Me.pnlParent.Size = New System.Drawing.Size(420, 800)
        Me.pnlParent.TabIndex = 0
        '
        'pnlFlowCharts
        '
        Me.pnlFlowCharts.AutoScroll = True
        Me.pnlFlowCharts.BackColor = System.Drawing.Color.Transparent
        Me.pnlFlowCharts.Controls.Add(Me.chartViolations)
        Me.pnlFlowCharts.Controls.Add(Me.chartMaintenance)
        Me.pnlFlowCharts.Controls.Add(Me.chartArchitectures)
        Me.pnlFlowCharts.Controls.Add(Me.pnlEmpty)
        Me.pnlFlowCharts.Controls.Add(Me.chartDelinquencies)
        Me.pnlFlowCharts.Controls.Add(Me.chartInvoices)
        Me.pnlFlowCharts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFlowCharts.Location = New System.Drawing.Point(0, 0)
        Me.pnlFlowCharts.Name = "pnlFlowCharts"
        Me.pnlFlowCharts.Size = New System.Drawing.Size(420, 800)
        Me.pnlFlowCharts.TabIndex = 0
        Me.pnlFlowCharts.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        '
        'tsIconMenu
        '
        Me.tsIconMenu.Controls.Add(Me.barDockControlBottom)
        Me.tsIconMenu.Controls.Add(Me.BarDockControl1)
        Me.tsIconMenu.Controls.Add(Me.BarDockControl2)
        Me.tsIconMenu.Controls.Add(Me.BarDockControl3)
        Me.tsIconMenu.Controls.Add(Me.BarDockControl4)
        Me.tsIconMenu.Controls.Add(Me.BarDockControl5)
        Me.tsIconMenu.Cursor = System.Windows.Forms.Cursors.Default
        '
        'tsIconMenu.ImageList
        '
        Me.tsIconMenu.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tsIconMenu.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.tsIconMenu.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.tsIconMenu.Items.Add(Me.tsbSettings)
        Me.tsIconMenu.Location = New System.Drawing.Point(0, 0)
        Me.tsIconMenu.MinimumSize = New System.Drawing.Size(-1, 32)
        Me.tsIconMenu.Name = "tsIconMenu"
        Me.tsIconMenu.Size = New System.Drawing.Size(413, 32)
        Me.tsIconMenu.TabIndex = 2
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 8)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(413, 0)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 8)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(413, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 8)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(413, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 8)
        Me.BarDockControl3.Manager = Nothing
        Me.BarDockControl3.Size = New System.Drawing.Size(413, 0)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl4.Location = New System.Drawing.Point(0, 8)
        Me.BarDockControl4.Manager = Nothing
        Me.BarDockControl4.Size = New System.Drawing.Size(413, 0)
        '
        'tsbSettings
        '
        Me.tsbSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSettings.Image = My.Resources.Resources.gear_3
        Me.tsbSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSettings.Name = "tsbSettings"
        Me.tsbSettings.Size = New System.Drawing.Size(23, 22)
        Me.tsbSettings.Text = "Settings"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(420, 0)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 8)
        Me.BarDockControl5.Size = New System.Drawing.Size(413, 24)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 800)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(420, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 800)
        '
        'chartViolations
        '
        Me.chartViolations.BackColor = System.Drawing.Color.Transparent
        Me.chartViolations.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.chartViolations.Location = New System.Drawing.Point(3, 41)
        Me.chartViolations.Name = "chartViolations"
        Me.chartViolations.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartViolations.Size = New System.Drawing.Size(400, 400)
        Me.chartViolations.TabIndex = 0
        ChartTitle1.Text = "Violations"
        ChartTitle1.TextColor = System.Drawing.Color.Black
        Me.chartViolations.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
        '
        'chartMaintenance
        '
        Me.chartMaintenance.BackColor = System.Drawing.Color.Transparent
        Me.chartMaintenance.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.chartMaintenance.Location = New System.Drawing.Point(3, 447)
        Me.chartMaintenance.Name = "chartMaintenance"
        Me.chartMaintenance.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartMaintenance.Size = New System.Drawing.Size(400, 400)
        Me.chartMaintenance.TabIndex = 1
        ChartTitle2.Text = "Maintenance"
        ChartTitle2.TextColor = System.Drawing.Color.Black
        Me.chartMaintenance.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle2})
        '
        'chartArchitectures
        '
        Me.chartArchitectures.BackColor = System.Drawing.Color.Transparent
        Me.chartArchitectures.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.chartArchitectures.Location = New System.Drawing.Point(3, 853)
        Me.chartArchitectures.Name = "chartArchitectures"
        Me.chartArchitectures.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartArchitectures.Size = New System.Drawing.Size(400, 400)
        Me.chartArchitectures.TabIndex = 2
        ChartTitle3.Text = "Architecture"
        ChartTitle3.TextColor = System.Drawing.Color.Black
        Me.chartArchitectures.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle3})
        '
        'chartDelinquencies
        '
        Me.chartDelinquencies.BackColor = System.Drawing.Color.Transparent
        Me.chartDelinquencies.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.chartDelinquencies.Location = New System.Drawing.Point(3, 1259)
        Me.chartDelinquencies.Name = "chartDelinquencies"
        Me.chartDelinquencies.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartDelinquencies.Size = New System.Drawing.Size(400, 400)
        Me.chartDelinquencies.TabIndex = 3
        ChartTitle4.Text = "Delinquencies"
        ChartTitle4.TextColor = System.Drawing.Color.Black
        Me.chartDelinquencies.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle4})
        '
        'chartInvoices
        '
        Me.chartInvoices.BackColor = System.Drawing.Color.Transparent
        Me.chartInvoices.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.chartInvoices.Location = New System.Drawing.Point(3, 1259)
        Me.chartInvoices.Name = "chartInvoices"
        Me.chartInvoices.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.chartInvoices.Size = New System.Drawing.Size(400, 400)
        Me.chartInvoices.TabIndex = 4
        ChartTitle5.Text = "Invoices"
        ChartTitle5.TextColor = System.Drawing.Color.Black
        Me.chartInvoices.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle5})
        '
        'pnlEmpty
        '
        Me.pnlEmpty.Controls.Add(Me.lnkEmpty)
        Me.pnlEmpty.Location = New System.Drawing.Point(3, 853)
        Me.pnlEmpty.Name = "pnlEmpty"
        Me.pnlEmpty.Size = New System.Drawing.Size(400, 400)
        Me.pnlEmpty.TabIndex = 3
        Me.pnlEmpty.Visible = False
        '
        'lnkEmpty
        '
        Me.lnkEmpty.ActiveLinkColor = System.Drawing.Color.Empty
        Me.lnkEmpty.Appearance.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.lnkEmpty.Appearance.Options.UseFont = True
        Me.lnkEmpty.DisabledLinkColor = System.Drawing.Color.Empty
        Me.lnkEmpty.LinkColor = System.Drawing.Color.Empty
        Me.lnkEmpty.Location = New System.Drawing.Point(73, 175)
        Me.lnkEmpty.Name = "lnkEmpty"
        Me.lnkEmpty.Size = New System.Drawing.Size(255, 24)
        Me.lnkEmpty.TabIndex = 0
        Me.lnkEmpty.Text = "Click here to enable charts..."
        Me.lnkEmpty.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Charts
        '
        Me.Controls.Add(Me.pnlParent)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "Charts"
        Me.Text = "Charts"
        Me.Size = New System.Drawing.Size(420, 800)
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlParent.ResumeLayout(False)
        Me.pnlFlowCharts.ResumeLayout(False)
        Me.tsIconMenu.ResumeLayout(False)
        Me.tsIconMenu.PerformLayout()
        CType(Me.chartViolations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartArchitectures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEmpty.ResumeLayout(False)
        Me.pnlEmpty.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents pnlParent As DevExpress.XtraEditors.PanelControl
    Private WithEvents chartViolations As DevExpress.XtraCharts.ChartControl
    Private WithEvents chartMaintenance As DevExpress.XtraCharts.ChartControl
    Private WithEvents chartArchitectures As DevExpress.XtraCharts.ChartControl
    Private WithEvents chartDelinquencies As DevExpress.XtraCharts.ChartControl
    Private WithEvents chartInvoices As DevExpress.XtraCharts.ChartControl
    Friend WithEvents pnlFlowCharts As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tsIconMenu As ControlsLib.DJToolStrip
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents tsbSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pnlEmpty As System.Windows.Forms.Panel
    Friend WithEvents lnkEmpty As ControlsLib.DJLinkLabel
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl

#End Region

End Class
