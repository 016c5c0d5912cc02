<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldCodeChooser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFieldCodeChooser))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgFC = New ControlsLib.DJDataGridView()
        Me.colCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.components = New System.ComponentModel.Container()
        Me.cmuCodes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditDemoDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbCopyNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditDemoDataNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsmFilters = New DevExpress.XtraBars.BarSubItem()
        Me.miShowAllNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miViolationNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miWorkOrderNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miDelinquencyNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miMiscellaneousNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miArchitecturalNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miMaintenanceCompanyNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miEscrowDocumentsNew = New DevExpress.XtraBars.BarCheckItem()
        Me.miReportCoverSheetNew = New DevExpress.XtraBars.BarCheckItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.lblCaption = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarHeaderItem1 = New DevExpress.XtraBars.BarHeaderItem()
        Me.Panel1.SuspendLayout()
        CType(Me.dgFC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmuCodes.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgFC)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(254, 417)
        Me.Panel1.TabIndex = 2
        '
        'dgFC
        '
        Me.dgFC.AllowGridPopupMenu = True
        Me.dgFC.AllowUserToAddRows = False
        Me.dgFC.AllowUserToDeleteRows = False
        Me.dgFC.AllowUserToEditRows = False
        Me.dgFC.AllowUserToOrderColumns = False
        Me.dgFC.AllowUserToResizeColumns = False
        Me.dgFC.AllowUserToResizeRows = False
        Me.dgFC.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgFC.AutoSelectFirstRow = True
        Me.dgFC.AutoSizeColumnsMode = Nothing
        Me.dgFC.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFC.CellBorderStyle = Nothing
        Me.dgFC.Cells = Nothing
        Me.dgFC.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgFC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCode})
        Me.dgFC.ContextMenuStrip = Me.cmuCodes
        Me.dgFC.CurrentCell = Nothing
        Me.dgFC.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFC.CustomDraw = False
        Me.dgFC.CustomSort = False
        Me.dgFC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFC.Location = New System.Drawing.Point(0, 0)
        Me.dgFC.MultiSelect = False
        Me.dgFC.Name = "dgFC"
        Me.dgFC.ReadOnly = False
        Me.dgFC.RowHeadersVisible = False
        Me.dgFC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFC.Rows = CType(resources.GetObject("dgFC.Rows"), System.Collections.ArrayList)
        Me.dgFC.RowsDefaultCellStyle = Nothing
        Me.dgFC.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFC.SelectionMode = True
        Me.dgFC.ShowEditingIcon = False
        Me.dgFC.Size = New System.Drawing.Size(254, 417)
        Me.dgFC.TabIndex = 2
        '
        'colCode
        '
        Me.colCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colCode.HeaderText = "Code"
        Me.colCode.Name = "colCode"
        Me.colCode.ReadOnly = True
        '
        'cmuCodes
        '
        Me.cmuCodes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.DetailsToolStripMenuItem, Me.ToolStripMenuItem1, Me.EditDemoDataToolStripMenuItem})
        Me.cmuCodes.Name = "cmuCopy"
        Me.cmuCodes.Size = New System.Drawing.Size(157, 76)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'DetailsToolStripMenuItem
        '
        Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
        Me.DetailsToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.DetailsToolStripMenuItem.Text = "Details..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(153, 6)
        '
        'EditDemoDataToolStripMenuItem
        '
        Me.EditDemoDataToolStripMenuItem.Name = "EditDemoDataToolStripMenuItem"
        Me.EditDemoDataToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.EditDemoDataToolStripMenuItem.Text = "Edit Demo Data"
        '
        'barMain
        '
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain, Me.Bar3})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbCopyNew, Me.tsbEditDemoDataNew, Me.tsmFilters, Me.miShowAllNew, Me.miViolationNew, Me.miWorkOrderNew, Me.miDelinquencyNew, Me.miMiscellaneousNew, Me.miArchitecturalNew, Me.miMaintenanceCompanyNew, Me.miEscrowDocumentsNew, Me.miReportCoverSheetNew, Me.BarHeaderItem1, Me.lblCaption})
        Me.barMain.MaxItemId = 16
        Me.barMain.StatusBar = Me.Bar3
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCopyNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditDemoDataNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsmFilters, True)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.Text = "Tools"
        '
        'tsbCopyNew
        '
        Me.tsbCopyNew.Caption = "Copy to Clipboard"
        Me.tsbCopyNew.Id = 0
        Me.tsbCopyNew.ImageUri.Uri = "Paste"
        Me.tsbCopyNew.Name = "tsbCopyNew"
        '
        'tsbEditDemoDataNew
        '
        Me.tsbEditDemoDataNew.Caption = "Edit Demo Data"
        Me.tsbEditDemoDataNew.Id = 1
        Me.tsbEditDemoDataNew.ImageUri.Uri = "Edit"
        Me.tsbEditDemoDataNew.Name = "tsbEditDemoDataNew"
        '
        'tsmFilters
        '
        Me.tsmFilters.Caption = "Filters"
        Me.tsmFilters.Id = 3
        Me.tsmFilters.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miShowAllNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miViolationNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miWorkOrderNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miDelinquencyNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miMiscellaneousNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miArchitecturalNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miMaintenanceCompanyNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miEscrowDocumentsNew), New DevExpress.XtraBars.LinkPersistInfo(Me.miReportCoverSheetNew)})
        Me.tsmFilters.Name = "tsmFilters"
        '
        'miShowAllNew
        '
        Me.miShowAllNew.Caption = "Show All"
        Me.miShowAllNew.Id = 4
        Me.miShowAllNew.Name = "miShowAllNew"
        Me.miShowAllNew.Tag = "-1"
        '
        'miViolationNew
        '
        Me.miViolationNew.Caption = "Violations"
        Me.miViolationNew.Id = 6
        Me.miViolationNew.Name = "miViolationNew"
        Me.miViolationNew.Tag = "0"
        '
        'miWorkOrderNew
        '
        Me.miWorkOrderNew.Caption = "Work Order"
        Me.miWorkOrderNew.Id = 7
        Me.miWorkOrderNew.Name = "miWorkOrderNew"
        Me.miWorkOrderNew.Tag = "1"
        '
        'miDelinquencyNew
        '
        Me.miDelinquencyNew.Caption = "Delinquency"
        Me.miDelinquencyNew.Id = 8
        Me.miDelinquencyNew.Name = "miDelinquencyNew"
        Me.miDelinquencyNew.Tag = "2"
        '
        'miMiscellaneousNew
        '
        Me.miMiscellaneousNew.Caption = "Miscellaneous"
        Me.miMiscellaneousNew.Id = 9
        Me.miMiscellaneousNew.Name = "miMiscellaneousNew"
        Me.miMiscellaneousNew.Tag = "3"
        '
        'miArchitecturalNew
        '
        Me.miArchitecturalNew.Caption = "Architectural"
        Me.miArchitecturalNew.Id = 10
        Me.miArchitecturalNew.Name = "miArchitecturalNew"
        Me.miArchitecturalNew.Tag = "4"
        '
        'miMaintenanceCompanyNew
        '
        Me.miMaintenanceCompanyNew.Caption = "Maintenance Company"
        Me.miMaintenanceCompanyNew.Id = 11
        Me.miMaintenanceCompanyNew.Name = "miMaintenanceCompanyNew"
        Me.miMaintenanceCompanyNew.Tag = "5"
        '
        'miEscrowDocumentsNew
        '
        Me.miEscrowDocumentsNew.Caption = "Escrow Documents"
        Me.miEscrowDocumentsNew.Id = 12
        Me.miEscrowDocumentsNew.Name = "miEscrowDocumentsNew"
        Me.miEscrowDocumentsNew.Tag = "6"
        '
        'miReportCoverSheetNew
        '
        Me.miReportCoverSheetNew.Caption = "Report Cover Sheet"
        Me.miReportCoverSheetNew.Id = 13
        Me.miReportCoverSheetNew.Name = "miReportCoverSheetNew"
        Me.miReportCoverSheetNew.Tag = "7"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblCaption)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'lblCaption
        '
        Me.lblCaption.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblCaption.Caption = "N/A"
        Me.lblCaption.Id = 15
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(254, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 448)
        Me.barDockControlBottom.Size = New System.Drawing.Size(254, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 417)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(254, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 417)
        '
        'BarHeaderItem1
        '
        Me.BarHeaderItem1.Caption = "BarHeaderItem1"
        Me.BarHeaderItem1.Id = 14
        Me.BarHeaderItem1.Name = "BarHeaderItem1"
        '
        'frmFieldCodeChooser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(254, 473)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFieldCodeChooser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Field Code Chooser"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgFC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmuCodes.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgFC As ControlsLib.DJDataGridView
    Friend WithEvents colCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmuCodes As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditDemoDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMain As DevExpress.XtraBars.Bar
    Friend WithEvents tsbCopyNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditDemoDataNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsmFilters As DevExpress.XtraBars.BarSubItem
    Friend WithEvents miShowAllNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miViolationNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miWorkOrderNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miDelinquencyNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miMiscellaneousNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miArchitecturalNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miMaintenanceCompanyNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miEscrowDocumentsNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miReportCoverSheetNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarHeaderItem1 As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents lblCaption As DevExpress.XtraBars.BarStaticItem
End Class
