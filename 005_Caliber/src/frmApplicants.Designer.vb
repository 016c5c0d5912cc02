<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmApplicants
    Inherits Common_Objects.ToolboxBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmApplicants))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNewApplicant = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditApplicant = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteApplicant = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNewApplicant, Me.tsbEditApplicant, Me.tsbDeleteApplicant, Me.tsbRefresh})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewApplicant), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditApplicant), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteApplicant), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefresh, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbNewApplicant
        '
        Me.tsbNewApplicant.Caption = "New Applicant"
        Me.tsbNewApplicant.Glyph = CType(resources.GetObject("tsbNewApplicant.Glyph"), System.Drawing.Image)
        Me.tsbNewApplicant.Id = 0
        Me.tsbNewApplicant.LargeGlyph = CType(resources.GetObject("tsbNewApplicant.LargeGlyph"), System.Drawing.Image)
        Me.tsbNewApplicant.Name = "tsbNewApplicant"
        '
        'tsbEditApplicant
        '
        Me.tsbEditApplicant.Caption = "Edit Applicant"
        Me.tsbEditApplicant.Enabled = False
        Me.tsbEditApplicant.Glyph = CType(resources.GetObject("tsbEditApplicant.Glyph"), System.Drawing.Image)
        Me.tsbEditApplicant.Id = 1
        Me.tsbEditApplicant.LargeGlyph = CType(resources.GetObject("tsbEditApplicant.LargeGlyph"), System.Drawing.Image)
        Me.tsbEditApplicant.Name = "tsbEditApplicant"
        '
        'tsbDeleteApplicant
        '
        Me.tsbDeleteApplicant.Caption = "Delete Applicant"
        Me.tsbDeleteApplicant.Enabled = False
        Me.tsbDeleteApplicant.Glyph = CType(resources.GetObject("tsbDeleteApplicant.Glyph"), System.Drawing.Image)
        Me.tsbDeleteApplicant.Id = 2
        Me.tsbDeleteApplicant.LargeGlyph = CType(resources.GetObject("tsbDeleteApplicant.LargeGlyph"), System.Drawing.Image)
        Me.tsbDeleteApplicant.Name = "tsbDeleteApplicant"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.Caption = "Refresh"
        Me.tsbRefresh.Glyph = CType(resources.GetObject("tsbRefresh.Glyph"), System.Drawing.Image)
        Me.tsbRefresh.Id = 3
        Me.tsbRefresh.LargeGlyph = CType(resources.GetObject("tsbRefresh.LargeGlyph"), System.Drawing.Image)
        Me.tsbRefresh.Name = "tsbRefresh"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(597, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 277)
        Me.barDockControlBottom.Size = New System.Drawing.Size(597, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 277)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(597, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 277)
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(597, 277)
        Me.gcMain.TabIndex = 7
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'frmApplicants
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmApplicants"
        Me.Size = New System.Drawing.Size(597, 308)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNewApplicant As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditApplicant As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteApplicant As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
End Class
