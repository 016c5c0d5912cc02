<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepositEntryBatchViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositEntryBatchViewer))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbCheckAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbUncheckAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbReverseChecked = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowReport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowEntireBatch = New DevExpress.XtraBars.BarCheckItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.sbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.sbCount = New DevExpress.XtraBars.BarStaticItem()
        Me.sbAmount = New DevExpress.XtraBars.BarStaticItem()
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
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.sbMain, Me.tsbCheckAll, Me.tsbUncheckAll, Me.tsbReverseChecked, Me.tsbPrint, Me.tsbShowReport, Me.tsbShowEntireBatch, Me.sbCount, Me.sbAmount})
        Me.BarManager1.MaxItemId = 9
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReverseChecked), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowReport), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowEntireBatch, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbCheckAll
        '
        Me.tsbCheckAll.Caption = "Check All"
        Me.tsbCheckAll.Glyph = My.Resources.Resources.CheckBoxHS
        Me.tsbCheckAll.Id = 1
        Me.tsbCheckAll.Name = "tsbCheckAll"
        '
        'tsbUncheckAll
        '
        Me.tsbUncheckAll.Caption = "Uncheck All"
        Me.tsbUncheckAll.Glyph = My.Resources.Resources.CheckBoxHS_Unchecked
        Me.tsbUncheckAll.Id = 2
        Me.tsbUncheckAll.Name = "tsbUncheckAll"
        '
        'tsbReverseChecked
        '
        Me.tsbReverseChecked.Caption = "Reverse All Checked Transactions"
        Me.tsbReverseChecked.Enabled = False
        Me.tsbReverseChecked.Glyph = CType(resources.GetObject("tsbReverseChecked.Glyph"), System.Drawing.Image)
        Me.tsbReverseChecked.Id = 3
        Me.tsbReverseChecked.LargeGlyph = CType(resources.GetObject("tsbReverseChecked.LargeGlyph"), System.Drawing.Image)
        Me.tsbReverseChecked.Name = "tsbReverseChecked"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "View Batch Report"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 4
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsbShowReport
        '
        Me.tsbShowReport.Caption = "View Original Post Report"
        Me.tsbShowReport.Glyph = CType(resources.GetObject("tsbShowReport.Glyph"), System.Drawing.Image)
        Me.tsbShowReport.Id = 5
        Me.tsbShowReport.LargeGlyph = CType(resources.GetObject("tsbShowReport.LargeGlyph"), System.Drawing.Image)
        Me.tsbShowReport.Name = "tsbShowReport"
        '
        'tsbShowEntireBatch
        '
        Me.tsbShowEntireBatch.Caption = "Show Entire Batch"
        Me.tsbShowEntireBatch.Glyph = CType(resources.GetObject("tsbShowEntireBatch.Glyph"), System.Drawing.Image)
        Me.tsbShowEntireBatch.Id = 6
        Me.tsbShowEntireBatch.LargeGlyph = CType(resources.GetObject("tsbShowEntireBatch.LargeGlyph"), System.Drawing.Image)
        Me.tsbShowEntireBatch.Name = "tsbShowEntireBatch"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbMain), New DevExpress.XtraBars.LinkPersistInfo(Me.sbCount), New DevExpress.XtraBars.LinkPersistInfo(Me.sbAmount)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'sbMain
        '
        Me.sbMain.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.sbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbMain.Id = 0
        Me.sbMain.Name = "sbMain"
        Me.sbMain.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbCount
        '
        Me.sbCount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbCount.Id = 7
        Me.sbCount.Name = "sbCount"
        Me.sbCount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbAmount
        '
        Me.sbAmount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbAmount.Id = 8
        Me.sbAmount.Name = "sbAmount"
        Me.sbAmount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 548)
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 517)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 517)
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 31)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(792, 517)
        Me.gcMain.TabIndex = 19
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
        Me.gvMain.OptionsSelection.CheckBoxSelectorColumnWidth = 30
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsSelection.MultiSelect = True
        Me.gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.RowHeight = 22
        '
        'frmDepositEntryBatchViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDepositEntryBatchViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deposit Entry Batch Viewer"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbCheckAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbUncheckAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReverseChecked As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowEntireBatch As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents sbCount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbAmount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
End Class
