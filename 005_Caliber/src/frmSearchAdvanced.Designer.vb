<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchAdvanced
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchAdvanced))
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.pnlAP = New System.Windows.Forms.Panel()
        Me.pnlVendor = New System.Windows.Forms.Panel()
        Me.pnlDivision = New System.Windows.Forms.Panel()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.pnlAccount = New System.Windows.Forms.Panel()
        Me.tabAP = New System.Windows.Forms.Panel()
        Me.lblAP = New System.Windows.Forms.Label()
        Me.tabVendor = New System.Windows.Forms.Panel()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.tabDivision = New System.Windows.Forms.Panel()
        Me.lblDivision = New System.Windows.Forms.Label()
        Me.tabGroup = New System.Windows.Forms.Panel()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.tabClient = New System.Windows.Forms.Panel()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.tabAccount = New System.Windows.Forms.Panel()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.lblRows = New System.Windows.Forms.Label()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbGlobal = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbConfigure = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbClear = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbReload = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlTabs = New System.Windows.Forms.Panel()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pnlControls.SuspendLayout()
        Me.tabAP.SuspendLayout()
        Me.tabVendor.SuspendLayout()
        Me.tabDivision.SuspendLayout()
        Me.tabGroup.SuspendLayout()
        Me.tabClient.SuspendLayout()
        Me.tabAccount.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnlTabs.SuspendLayout()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlControls
        '
        Me.pnlControls.BackColor = System.Drawing.Color.Transparent
        Me.pnlControls.Controls.Add(Me.pnlAP)
        Me.pnlControls.Controls.Add(Me.pnlVendor)
        Me.pnlControls.Controls.Add(Me.pnlDivision)
        Me.pnlControls.Controls.Add(Me.pnlGroup)
        Me.pnlControls.Controls.Add(Me.pnlClient)
        Me.pnlControls.Controls.Add(Me.pnlAccount)
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControls.Location = New System.Drawing.Point(0, 17)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(547, 31)
        Me.pnlControls.TabIndex = 1
        '
        'pnlAP
        '
        Me.pnlAP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAP.Location = New System.Drawing.Point(0, 0)
        Me.pnlAP.Name = "pnlAP"
        Me.pnlAP.Size = New System.Drawing.Size(547, 31)
        Me.pnlAP.TabIndex = 118
        Me.pnlAP.Visible = False
        '
        'pnlVendor
        '
        Me.pnlVendor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVendor.Location = New System.Drawing.Point(0, 0)
        Me.pnlVendor.Name = "pnlVendor"
        Me.pnlVendor.Size = New System.Drawing.Size(547, 31)
        Me.pnlVendor.TabIndex = 117
        Me.pnlVendor.Visible = False
        '
        'pnlDivision
        '
        Me.pnlDivision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDivision.Location = New System.Drawing.Point(0, 0)
        Me.pnlDivision.Name = "pnlDivision"
        Me.pnlDivision.Size = New System.Drawing.Size(547, 31)
        Me.pnlDivision.TabIndex = 116
        Me.pnlDivision.Visible = False
        '
        'pnlGroup
        '
        Me.pnlGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGroup.Location = New System.Drawing.Point(0, 0)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(547, 31)
        Me.pnlGroup.TabIndex = 115
        Me.pnlGroup.Visible = False
        '
        'pnlClient
        '
        Me.pnlClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClient.Location = New System.Drawing.Point(0, 0)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(547, 31)
        Me.pnlClient.TabIndex = 114
        Me.pnlClient.Visible = False
        '
        'pnlAccount
        '
        Me.pnlAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAccount.Location = New System.Drawing.Point(0, 0)
        Me.pnlAccount.Name = "pnlAccount"
        Me.pnlAccount.Size = New System.Drawing.Size(547, 31)
        Me.pnlAccount.TabIndex = 113
        '
        'tabAP
        '
        Me.tabAP.BackColor = System.Drawing.Color.LightGray
        Me.tabAP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabAP.Controls.Add(Me.lblAP)
        Me.tabAP.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAP.ForeColor = System.Drawing.Color.Black
        Me.tabAP.Location = New System.Drawing.Point(260, 0)
        Me.tabAP.Name = "tabAP"
        Me.tabAP.Size = New System.Drawing.Size(52, 16)
        Me.tabAP.TabIndex = 117
        '
        'lblAP
        '
        Me.lblAP.BackColor = System.Drawing.Color.Transparent
        Me.lblAP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAP.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAP.Location = New System.Drawing.Point(0, 0)
        Me.lblAP.Name = "lblAP"
        Me.lblAP.Size = New System.Drawing.Size(50, 14)
        Me.lblAP.TabIndex = 0
        Me.lblAP.Text = "A/P"
        Me.lblAP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabVendor
        '
        Me.tabVendor.BackColor = System.Drawing.Color.LightGray
        Me.tabVendor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabVendor.Controls.Add(Me.lblVendor)
        Me.tabVendor.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabVendor.ForeColor = System.Drawing.Color.Black
        Me.tabVendor.Location = New System.Drawing.Point(208, 0)
        Me.tabVendor.Name = "tabVendor"
        Me.tabVendor.Size = New System.Drawing.Size(52, 16)
        Me.tabVendor.TabIndex = 116
        '
        'lblVendor
        '
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVendor.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.Location = New System.Drawing.Point(0, 0)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(50, 14)
        Me.lblVendor.TabIndex = 0
        Me.lblVendor.Text = "VENDOR"
        Me.lblVendor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabDivision
        '
        Me.tabDivision.BackColor = System.Drawing.Color.LightGray
        Me.tabDivision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabDivision.Controls.Add(Me.lblDivision)
        Me.tabDivision.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDivision.ForeColor = System.Drawing.Color.Black
        Me.tabDivision.Location = New System.Drawing.Point(156, 0)
        Me.tabDivision.Name = "tabDivision"
        Me.tabDivision.Size = New System.Drawing.Size(52, 16)
        Me.tabDivision.TabIndex = 115
        '
        'lblDivision
        '
        Me.lblDivision.BackColor = System.Drawing.Color.Transparent
        Me.lblDivision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDivision.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivision.Location = New System.Drawing.Point(0, 0)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(50, 14)
        Me.lblDivision.TabIndex = 0
        Me.lblDivision.Text = "DIVISION"
        Me.lblDivision.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabGroup
        '
        Me.tabGroup.BackColor = System.Drawing.Color.LightGray
        Me.tabGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabGroup.Controls.Add(Me.lblGroup)
        Me.tabGroup.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabGroup.ForeColor = System.Drawing.Color.Black
        Me.tabGroup.Location = New System.Drawing.Point(104, 0)
        Me.tabGroup.Name = "tabGroup"
        Me.tabGroup.Size = New System.Drawing.Size(52, 16)
        Me.tabGroup.TabIndex = 114
        '
        'lblGroup
        '
        Me.lblGroup.BackColor = System.Drawing.Color.Transparent
        Me.lblGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGroup.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(0, 0)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(50, 14)
        Me.lblGroup.TabIndex = 0
        Me.lblGroup.Text = "GROUP"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabClient
        '
        Me.tabClient.BackColor = System.Drawing.Color.LightGray
        Me.tabClient.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabClient.Controls.Add(Me.lblClient)
        Me.tabClient.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabClient.ForeColor = System.Drawing.Color.Black
        Me.tabClient.Location = New System.Drawing.Point(52, 0)
        Me.tabClient.Name = "tabClient"
        Me.tabClient.Size = New System.Drawing.Size(52, 16)
        Me.tabClient.TabIndex = 113
        '
        'lblClient
        '
        Me.lblClient.BackColor = System.Drawing.Color.Transparent
        Me.lblClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblClient.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Location = New System.Drawing.Point(0, 0)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(50, 14)
        Me.lblClient.TabIndex = 0
        Me.lblClient.Text = "CLIENT"
        Me.lblClient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabAccount
        '
        Me.tabAccount.BackColor = System.Drawing.Color.IndianRed
        Me.tabAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabAccount.Controls.Add(Me.lblAccount)
        Me.tabAccount.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAccount.ForeColor = System.Drawing.Color.White
        Me.tabAccount.Location = New System.Drawing.Point(0, 0)
        Me.tabAccount.Name = "tabAccount"
        Me.tabAccount.Size = New System.Drawing.Size(52, 16)
        Me.tabAccount.TabIndex = 112
        '
        'lblAccount
        '
        Me.lblAccount.BackColor = System.Drawing.Color.Transparent
        Me.lblAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAccount.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccount.Location = New System.Drawing.Point(0, 0)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(50, 14)
        Me.lblAccount.TabIndex = 0
        Me.lblAccount.Text = "ACCOUNT"
        Me.lblAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.BackColor = System.Drawing.Color.Transparent
        Me.lblRows.Location = New System.Drawing.Point(20, 33)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(89, 13)
        Me.lblRows.TabIndex = 102
        Me.lblRows.Text = "Rows = 0"
        Me.lblRows.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.lblRows)
        Me.pnlButtons.Controls.Add(Me.StandaloneBarDockControl1)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlButtons.Location = New System.Drawing.Point(547, 0)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(111, 48)
        Me.pnlButtons.TabIndex = 2
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(111, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbGlobal, Me.tsbConfigure, Me.tsbClear, Me.tsbReload})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbGlobal), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbConfigure), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbClear), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReload)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Tools"
        '
        'tsbGlobal
        '
        Me.tsbGlobal.BindableChecked = True
        Me.tsbGlobal.Caption = "Global Search"
        Me.tsbGlobal.Checked = True
        Me.tsbGlobal.Id = 0
        Me.tsbGlobal.ImageOptions.Image = CType(resources.GetObject("tsbGlobal.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbGlobal.ImageOptions.LargeImage = CType(resources.GetObject("tsbGlobal.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbGlobal.Name = "tsbGlobal"
        '
        'tsbConfigure
        '
        Me.tsbConfigure.Caption = "Configure"
        Me.tsbConfigure.Id = 1
        Me.tsbConfigure.ImageOptions.Image = CType(resources.GetObject("tsbConfigure.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbConfigure.ImageOptions.LargeImage = CType(resources.GetObject("tsbConfigure.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbConfigure.Name = "tsbConfigure"
        '
        'tsbClear
        '
        Me.tsbClear.Caption = "Clear Results"
        Me.tsbClear.Id = 2
        Me.tsbClear.ImageOptions.Image = CType(resources.GetObject("tsbClear.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbClear.ImageOptions.LargeImage = CType(resources.GetObject("tsbClear.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbClear.Name = "tsbClear"
        '
        'tsbReload
        '
        Me.tsbReload.Caption = "Reload Data"
        Me.tsbReload.Id = 3
        Me.tsbReload.ImageOptions.Image = CType(resources.GetObject("tsbReload.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbReload.ImageOptions.LargeImage = CType(resources.GetObject("tsbReload.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbReload.Name = "tsbReload"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(658, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 178)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(658, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 178)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(658, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 178)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlControls)
        Me.Panel2.Controls.Add(Me.pnlTabs)
        Me.Panel2.Controls.Add(Me.pnlButtons)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(658, 48)
        Me.Panel2.TabIndex = 3
        '
        'pnlTabs
        '
        Me.pnlTabs.Controls.Add(Me.tabAP)
        Me.pnlTabs.Controls.Add(Me.tabAccount)
        Me.pnlTabs.Controls.Add(Me.tabVendor)
        Me.pnlTabs.Controls.Add(Me.tabClient)
        Me.pnlTabs.Controls.Add(Me.tabDivision)
        Me.pnlTabs.Controls.Add(Me.tabGroup)
        Me.pnlTabs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTabs.Location = New System.Drawing.Point(0, 0)
        Me.pnlTabs.Name = "pnlTabs"
        Me.pnlTabs.Size = New System.Drawing.Size(547, 17)
        Me.pnlTabs.TabIndex = 113
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 48)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(658, 130)
        Me.gcMain.TabIndex = 5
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
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvMain.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvMain.OptionsView.BestFitMaxRowCount = 20
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'frmSearchAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimumSize = New System.Drawing.Size(200, 47)
        Me.Name = "frmSearchAdvanced"
        Me.Size = New System.Drawing.Size(658, 178)
        Me.pnlControls.ResumeLayout(False)
        Me.tabAP.ResumeLayout(False)
        Me.tabVendor.ResumeLayout(False)
        Me.tabDivision.ResumeLayout(False)
        Me.tabGroup.ResumeLayout(False)
        Me.tabClient.ResumeLayout(False)
        Me.tabAccount.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnlTabs.ResumeLayout(False)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlControls As Panel
    Friend WithEvents lblRows As Label
    Friend WithEvents pnlButtons As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents pnlAccount As Panel
    Friend WithEvents tabAP As Panel
    Friend WithEvents lblAP As Label
    Friend WithEvents tabVendor As Panel
    Friend WithEvents lblVendor As Label
    Friend WithEvents tabDivision As Panel
    Friend WithEvents lblDivision As Label
    Friend WithEvents tabGroup As Panel
    Friend WithEvents lblGroup As Label
    Friend WithEvents tabClient As Panel
    Friend WithEvents lblClient As Label
    Friend WithEvents tabAccount As Panel
    Friend WithEvents lblAccount As Label
    Friend WithEvents pnlTabs As Panel
    Friend WithEvents pnlAP As Panel
    Friend WithEvents pnlVendor As Panel
    Friend WithEvents pnlDivision As Panel
    Friend WithEvents pnlGroup As Panel
    Friend WithEvents pnlClient As Panel
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsbGlobal As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbConfigure As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReload As DevExpress.XtraBars.BarButtonItem
End Class
