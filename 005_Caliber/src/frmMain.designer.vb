Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainMenu.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.MainMenu.DockCol = 0
        Me.MainMenu.DockRow = 0
        Me.MainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.MainMenu.FloatLocation = New System.Drawing.Point(77, 174)
        Me.MainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.FileToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ViewToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AdminToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AccountingMainToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ManagementToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ReportsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AlertsMainToolstripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ToolsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.HelpToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BtnTechCollect, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BtnEmpty, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BtnSuiteManager, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTransition), New DevExpress.XtraBars.LinkPersistInfo(Me.barSupportHelp), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BtnAlli, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.pbEmailDrop)})
        Me.MainMenu.OptionsBar.AllowQuickCustomization = False
        Me.MainMenu.OptionsBar.DisableClose = True
        Me.MainMenu.OptionsBar.DisableCustomization = True
        Me.MainMenu.OptionsBar.DrawDragBorder = False
        Me.MainMenu.OptionsBar.MultiLine = True
        Me.MainMenu.OptionsBar.UseWholeRow = True
        Me.MainMenu.Text = "Main Menu"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.AccessibleName = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.ActAsDropDown = True
        Me.ViewToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ViewToolStripMenuItem.AllowDrawArrow = False
        Me.ViewToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.ViewToolStripMenuItem.Caption = "View"
        Me.ViewToolStripMenuItem.Checked = False
        Me.ViewToolStripMenuItem.DropDownControl = Me.ViewMenuPopup
        Me.ViewToolStripMenuItem.DropDownItems = CType(resources.GetObject("ViewToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ViewToolStripMenuItem.Hint = Nothing
        Me.ViewToolStripMenuItem.Id = 133
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ViewToolStripMenuItem.Text = "View"
        Me.ViewToolStripMenuItem.Visible = True
        '
        'ViewMenuPopup
        '
        Me.ViewMenuPopup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ToolboxesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.SaveLayoutToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.RestoreDefaultLayoutsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ImportDashboardLayoutToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ExportDashboardLayoutToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniDeleteColumnSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.ThemeMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.RefreshToolStripMenuItem, True)})
        Me.ViewMenuPopup.Manager = Me.BarManager1
        Me.ViewMenuPopup.Name = "ViewMenuPopup"
        '
        'ToolboxesToolStripMenuItem
        '
        Me.ToolboxesToolStripMenuItem.AccessibleName = "ToolboxesToolStripMenuItem"
        Me.ToolboxesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ToolboxesToolStripMenuItem.Caption = "Toolboxes"
        Me.ToolboxesToolStripMenuItem.Checked = False
        Me.ToolboxesToolStripMenuItem.DropDown = Nothing
        Me.ToolboxesToolStripMenuItem.DropDownItems = CType(resources.GetObject("ToolboxesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ToolboxesToolStripMenuItem.Hint = Nothing
        Me.ToolboxesToolStripMenuItem.Id = 8
        Me.ToolboxesToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.DataHierarchyToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.SearchToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AdvancedSearchToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniAlerts), New DevExpress.XtraBars.LinkPersistInfo(Me.mniTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.mniArchitecturalViewer, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mniDelinquencyToolbox), New DevExpress.XtraBars.LinkPersistInfo(Me.DepositsViewerToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.InvoicesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.MaintenanceIssuesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ViolationsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.HomeToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.DivisionToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ClientToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GroupToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.RentalGroupToolboxMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.AccountToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.CompMgmtToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCOMgmtClient)})
        Me.ToolboxesToolStripMenuItem.Name = "ToolboxesToolStripMenuItem"
        Me.ToolboxesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ToolboxesToolStripMenuItem.Text = "Toolboxes"
        Me.ToolboxesToolStripMenuItem.Visible = True
        '
        'DataHierarchyToolStripMenuItem
        '
        Me.DataHierarchyToolStripMenuItem.AccessibleName = "DataHierarchyToolStripMenuItem"
        Me.DataHierarchyToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.DataHierarchyToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.DataHierarchyToolStripMenuItem.Caption = "Data Hierarchy"
        Me.DataHierarchyToolStripMenuItem.Checked = False
        Me.DataHierarchyToolStripMenuItem.DropDownItems = CType(resources.GetObject("DataHierarchyToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.DataHierarchyToolStripMenuItem.Hint = Nothing
        Me.DataHierarchyToolStripMenuItem.Id = 9
        Me.DataHierarchyToolStripMenuItem.Name = "DataHierarchyToolStripMenuItem"
        Me.DataHierarchyToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.DataHierarchyToolStripMenuItem.Text = "Data Hierarchy"
        Me.DataHierarchyToolStripMenuItem.Visible = True
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.AccessibleName = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.SearchToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.SearchToolStripMenuItem.Caption = "Search"
        Me.SearchToolStripMenuItem.Checked = False
        Me.SearchToolStripMenuItem.DropDownItems = CType(resources.GetObject("SearchToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.SearchToolStripMenuItem.Hint = Nothing
        Me.SearchToolStripMenuItem.Id = 10
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.SearchToolStripMenuItem.Text = "Search"
        Me.SearchToolStripMenuItem.Visible = True
        '
        'AdvancedSearchToolStripMenuItem
        '
        Me.AdvancedSearchToolStripMenuItem.AccessibleName = "AdvancedSearchToolStripMenuItem"
        Me.AdvancedSearchToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.AdvancedSearchToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.AdvancedSearchToolStripMenuItem.Caption = "Advanced Search"
        Me.AdvancedSearchToolStripMenuItem.Checked = False
        Me.AdvancedSearchToolStripMenuItem.DropDownItems = CType(resources.GetObject("AdvancedSearchToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.AdvancedSearchToolStripMenuItem.Hint = Nothing
        Me.AdvancedSearchToolStripMenuItem.Id = 11
        Me.AdvancedSearchToolStripMenuItem.Name = "AdvancedSearchToolStripMenuItem"
        Me.AdvancedSearchToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.AdvancedSearchToolStripMenuItem.Text = "Advanced Search"
        Me.AdvancedSearchToolStripMenuItem.Visible = True
        '
        'mniAlerts
        '
        Me.mniAlerts.AccessibleName = "mniAlerts"
        Me.mniAlerts.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniAlerts.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniAlerts.Caption = "Alerts"
        Me.mniAlerts.Checked = False
        Me.mniAlerts.DropDownItems = CType(resources.GetObject("mniAlerts.DropDownItems"), System.Collections.ArrayList)
        Me.mniAlerts.Hint = Nothing
        Me.mniAlerts.Id = 12
        Me.mniAlerts.Name = "mniAlerts"
        Me.mniAlerts.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniAlerts.Text = "Alerts"
        Me.mniAlerts.Visible = True
        '
        'mniTasks
        '
        Me.mniTasks.AccessibleName = "mniTasks"
        Me.mniTasks.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniTasks.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniTasks.Caption = "Daily Tasks"
        Me.mniTasks.Checked = False
        Me.mniTasks.DropDownItems = CType(resources.GetObject("mniTasks.DropDownItems"), System.Collections.ArrayList)
        Me.mniTasks.Hint = Nothing
        Me.mniTasks.Id = 13
        Me.mniTasks.Name = "mniTasks"
        Me.mniTasks.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniTasks.Text = "Daily Tasks"
        Me.mniTasks.Visible = True
        '
        'mniArchitecturalViewer
        '
        Me.mniArchitecturalViewer.AccessibleName = "mniArchitecturalViewer"
        Me.mniArchitecturalViewer.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniArchitecturalViewer.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniArchitecturalViewer.Caption = "Architectural Viewer"
        Me.mniArchitecturalViewer.Checked = False
        Me.mniArchitecturalViewer.DropDownItems = CType(resources.GetObject("mniArchitecturalViewer.DropDownItems"), System.Collections.ArrayList)
        Me.mniArchitecturalViewer.Hint = Nothing
        Me.mniArchitecturalViewer.Id = 14
        Me.mniArchitecturalViewer.Name = "mniArchitecturalViewer"
        Me.mniArchitecturalViewer.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniArchitecturalViewer.Text = "Architectural Viewer"
        Me.mniArchitecturalViewer.Visible = True
        '
        'mniDelinquencyToolbox
        '
        Me.mniDelinquencyToolbox.AccessibleName = "mniDelinquencyToolbox"
        Me.mniDelinquencyToolbox.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniDelinquencyToolbox.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniDelinquencyToolbox.Caption = "Delinquency Viewer"
        Me.mniDelinquencyToolbox.Checked = False
        Me.mniDelinquencyToolbox.DropDownItems = CType(resources.GetObject("mniDelinquencyToolbox.DropDownItems"), System.Collections.ArrayList)
        Me.mniDelinquencyToolbox.Hint = Nothing
        Me.mniDelinquencyToolbox.Id = 15
        Me.mniDelinquencyToolbox.Name = "mniDelinquencyToolbox"
        Me.mniDelinquencyToolbox.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniDelinquencyToolbox.Text = "Delinquency Viewer"
        Me.mniDelinquencyToolbox.Visible = True
        '
        'DepositsViewerToolStripMenuItem
        '
        Me.DepositsViewerToolStripMenuItem.AccessibleName = "DepositsViewerToolStripMenuItem"
        Me.DepositsViewerToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.DepositsViewerToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.DepositsViewerToolStripMenuItem.Caption = "Deposits Viewer"
        Me.DepositsViewerToolStripMenuItem.Checked = False
        Me.DepositsViewerToolStripMenuItem.DropDownItems = CType(resources.GetObject("DepositsViewerToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.DepositsViewerToolStripMenuItem.Hint = Nothing
        Me.DepositsViewerToolStripMenuItem.Id = 16
        Me.DepositsViewerToolStripMenuItem.Name = "DepositsViewerToolStripMenuItem"
        Me.DepositsViewerToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.DepositsViewerToolStripMenuItem.Text = "Deposits Viewer"
        Me.DepositsViewerToolStripMenuItem.Visible = True
        '
        'InvoicesToolStripMenuItem
        '
        Me.InvoicesToolStripMenuItem.AccessibleName = "InvoicesToolStripMenuItem"
        Me.InvoicesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.InvoicesToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.InvoicesToolStripMenuItem.Caption = "Invoice Viewer"
        Me.InvoicesToolStripMenuItem.Checked = False
        Me.InvoicesToolStripMenuItem.DropDownItems = CType(resources.GetObject("InvoicesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.InvoicesToolStripMenuItem.Hint = Nothing
        Me.InvoicesToolStripMenuItem.Id = 17
        Me.InvoicesToolStripMenuItem.Name = "InvoicesToolStripMenuItem"
        Me.InvoicesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.InvoicesToolStripMenuItem.Text = "Invoice Viewer"
        Me.InvoicesToolStripMenuItem.Visible = True
        '
        'MaintenanceIssuesToolStripMenuItem
        '
        Me.MaintenanceIssuesToolStripMenuItem.AccessibleName = "MaintenanceIssuesToolStripMenuItem"
        Me.MaintenanceIssuesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.MaintenanceIssuesToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.MaintenanceIssuesToolStripMenuItem.Caption = "Maintenance Viewer"
        Me.MaintenanceIssuesToolStripMenuItem.Checked = False
        Me.MaintenanceIssuesToolStripMenuItem.DropDownItems = CType(resources.GetObject("MaintenanceIssuesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.MaintenanceIssuesToolStripMenuItem.Hint = Nothing
        Me.MaintenanceIssuesToolStripMenuItem.Id = 18
        Me.MaintenanceIssuesToolStripMenuItem.Name = "MaintenanceIssuesToolStripMenuItem"
        Me.MaintenanceIssuesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.MaintenanceIssuesToolStripMenuItem.Text = "Maintenance Viewer"
        Me.MaintenanceIssuesToolStripMenuItem.Visible = True
        '
        'ViolationsToolStripMenuItem
        '
        Me.ViolationsToolStripMenuItem.AccessibleName = "ViolationsToolStripMenuItem"
        Me.ViolationsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ViolationsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ViolationsToolStripMenuItem.Caption = "Violation Viewer"
        Me.ViolationsToolStripMenuItem.Checked = False
        Me.ViolationsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ViolationsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ViolationsToolStripMenuItem.Hint = Nothing
        Me.ViolationsToolStripMenuItem.Id = 19
        Me.ViolationsToolStripMenuItem.Name = "ViolationsToolStripMenuItem"
        Me.ViolationsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ViolationsToolStripMenuItem.Text = "Violation Viewer"
        Me.ViolationsToolStripMenuItem.Visible = True
        '
        'HomeToolStripMenuItem
        '
        Me.HomeToolStripMenuItem.AccessibleName = "HomeToolStripMenuItem"
        Me.HomeToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.HomeToolStripMenuItem.Caption = "Home Dashboard"
        Me.HomeToolStripMenuItem.Checked = False
        Me.HomeToolStripMenuItem.DropDown = Nothing
        Me.HomeToolStripMenuItem.DropDownItems = CType(resources.GetObject("HomeToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.HomeToolStripMenuItem.Hint = Nothing
        Me.HomeToolStripMenuItem.Id = 20
        Me.HomeToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.VendorsToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.HomeReportsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ChartsHomeToolStripMenuItem)})
        Me.HomeToolStripMenuItem.Name = "HomeToolStripMenuItem"
        Me.HomeToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.HomeToolStripMenuItem.Text = "Home Dashboard"
        Me.HomeToolStripMenuItem.Visible = True
        '
        'VendorsToolStripMenuItem1
        '
        Me.VendorsToolStripMenuItem1.AccessibleName = "VendorsToolStripMenuItem1"
        Me.VendorsToolStripMenuItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.VendorsToolStripMenuItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.VendorsToolStripMenuItem1.Caption = "Vendors"
        Me.VendorsToolStripMenuItem1.Checked = False
        Me.VendorsToolStripMenuItem1.DropDownItems = CType(resources.GetObject("VendorsToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.VendorsToolStripMenuItem1.Hint = Nothing
        Me.VendorsToolStripMenuItem1.Id = 21
        Me.VendorsToolStripMenuItem1.Name = "VendorsToolStripMenuItem1"
        Me.VendorsToolStripMenuItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.VendorsToolStripMenuItem1.Text = "Vendors"
        Me.VendorsToolStripMenuItem1.Visible = True
        '
        'HomeReportsToolStripMenuItem
        '
        Me.HomeReportsToolStripMenuItem.AccessibleName = "HomeReportsToolStripMenuItem"
        Me.HomeReportsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.HomeReportsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.HomeReportsToolStripMenuItem.Caption = "Reporting"
        Me.HomeReportsToolStripMenuItem.Checked = False
        Me.HomeReportsToolStripMenuItem.DropDownItems = CType(resources.GetObject("HomeReportsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.HomeReportsToolStripMenuItem.Hint = Nothing
        Me.HomeReportsToolStripMenuItem.Id = 22
        Me.HomeReportsToolStripMenuItem.Name = "HomeReportsToolStripMenuItem"
        Me.HomeReportsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.HomeReportsToolStripMenuItem.Text = "Reporting"
        Me.HomeReportsToolStripMenuItem.Visible = True
        '
        'ChartsHomeToolStripMenuItem
        '
        Me.ChartsHomeToolStripMenuItem.AccessibleName = "ChartsHomeToolStripMenuItem"
        Me.ChartsHomeToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ChartsHomeToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ChartsHomeToolStripMenuItem.Caption = "Charts"
        Me.ChartsHomeToolStripMenuItem.Checked = True
        Me.ChartsHomeToolStripMenuItem.Down = True
        Me.ChartsHomeToolStripMenuItem.DropDownItems = Nothing
        Me.ChartsHomeToolStripMenuItem.Hint = Nothing
        Me.ChartsHomeToolStripMenuItem.Id = 21
        Me.ChartsHomeToolStripMenuItem.Name = "ChartsHomeToolStripMenuItem"
        Me.ChartsHomeToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ChartsHomeToolStripMenuItem.Text = "Charts"
        Me.ChartsHomeToolStripMenuItem.Visible = True
        '
        'DivisionToolStripMenuItem
        '
        Me.DivisionToolStripMenuItem.AccessibleName = "DivisionToolStripMenuItem"
        Me.DivisionToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.DivisionToolStripMenuItem.Caption = "Division Dashboard"
        Me.DivisionToolStripMenuItem.Checked = False
        Me.DivisionToolStripMenuItem.DropDown = Nothing
        Me.DivisionToolStripMenuItem.DropDownItems = CType(resources.GetObject("DivisionToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.DivisionToolStripMenuItem.Hint = Nothing
        Me.DivisionToolStripMenuItem.Id = 23
        Me.DivisionToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ClientListToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.VendorsToolStripMenuItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.ChartsDivisionToolStripMenuItem)})
        Me.DivisionToolStripMenuItem.Name = "DivisionToolStripMenuItem"
        Me.DivisionToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.DivisionToolStripMenuItem.Text = "Division Dashboard"
        Me.DivisionToolStripMenuItem.Visible = True
        '
        'ClientListToolStripMenuItem
        '
        Me.ClientListToolStripMenuItem.AccessibleName = "ClientListToolStripMenuItem"
        Me.ClientListToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ClientListToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ClientListToolStripMenuItem.Caption = "Client List"
        Me.ClientListToolStripMenuItem.Checked = False
        Me.ClientListToolStripMenuItem.DropDownItems = CType(resources.GetObject("ClientListToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ClientListToolStripMenuItem.Hint = Nothing
        Me.ClientListToolStripMenuItem.Id = 24
        Me.ClientListToolStripMenuItem.Name = "ClientListToolStripMenuItem"
        Me.ClientListToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ClientListToolStripMenuItem.Text = "Client List"
        Me.ClientListToolStripMenuItem.Visible = True
        '
        'VendorsToolStripMenuItem2
        '
        Me.VendorsToolStripMenuItem2.AccessibleName = "VendorsToolStripMenuItem2"
        Me.VendorsToolStripMenuItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.VendorsToolStripMenuItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.VendorsToolStripMenuItem2.Caption = "Vendors"
        Me.VendorsToolStripMenuItem2.Checked = False
        Me.VendorsToolStripMenuItem2.DropDownItems = CType(resources.GetObject("VendorsToolStripMenuItem2.DropDownItems"), System.Collections.ArrayList)
        Me.VendorsToolStripMenuItem2.Hint = Nothing
        Me.VendorsToolStripMenuItem2.Id = 25
        Me.VendorsToolStripMenuItem2.Name = "VendorsToolStripMenuItem2"
        Me.VendorsToolStripMenuItem2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.VendorsToolStripMenuItem2.Text = "Vendors"
        Me.VendorsToolStripMenuItem2.Visible = True
        '
        'ChartsDivisionToolStripMenuItem
        '
        Me.ChartsDivisionToolStripMenuItem.AccessibleName = "ChartsDivisionToolStripMenuItem"
        Me.ChartsDivisionToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ChartsDivisionToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ChartsDivisionToolStripMenuItem.Caption = "Charts"
        Me.ChartsDivisionToolStripMenuItem.Checked = False
        Me.ChartsDivisionToolStripMenuItem.DropDownItems = Nothing
        Me.ChartsDivisionToolStripMenuItem.Hint = Nothing
        Me.ChartsDivisionToolStripMenuItem.Id = 21
        Me.ChartsDivisionToolStripMenuItem.Name = "ChartsDivisionToolStripMenuItem"
        Me.ChartsDivisionToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ChartsDivisionToolStripMenuItem.Text = "Charts"
        Me.ChartsDivisionToolStripMenuItem.Visible = True
        '
        'ClientToolStripMenuItem
        '
        Me.ClientToolStripMenuItem.AccessibleName = "ClientToolStripMenuItem"
        Me.ClientToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ClientToolStripMenuItem.Caption = "Client Dashboard"
        Me.ClientToolStripMenuItem.Checked = False
        Me.ClientToolStripMenuItem.DropDown = Nothing
        Me.ClientToolStripMenuItem.DropDownItems = CType(resources.GetObject("ClientToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ClientToolStripMenuItem.Hint = Nothing
        Me.ClientToolStripMenuItem.Id = 26
        Me.ClientToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ChartsClientToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ApplicationsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ClientBillingToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.CCRsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ClientChartOfAccountsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ClientInfoToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ContactsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.CostCentersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.DocumentsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.InsuranceToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.InterestToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.KnowledgeBaseSettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.NotesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ClientPostingCodesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ReportingToolStripMenuItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.mniReserveAssetManagement), New DevExpress.XtraBars.LinkPersistInfo(Me.TransactionAccountsToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.VendorsToolStripMenuItem3)})
        Me.ClientToolStripMenuItem.Name = "ClientToolStripMenuItem"
        Me.ClientToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ClientToolStripMenuItem.Text = "Client Dashboard"
        Me.ClientToolStripMenuItem.Visible = True
        '
        'ChartsClientToolStripMenuItem
        '
        Me.ChartsClientToolStripMenuItem.AccessibleName = "ChartsClientToolStripMenuItem"
        Me.ChartsClientToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ChartsClientToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ChartsClientToolStripMenuItem.Caption = "Charts"
        Me.ChartsClientToolStripMenuItem.Checked = False
        Me.ChartsClientToolStripMenuItem.DropDownItems = Nothing
        Me.ChartsClientToolStripMenuItem.Hint = Nothing
        Me.ChartsClientToolStripMenuItem.Id = 21
        Me.ChartsClientToolStripMenuItem.Name = "ChartsClientToolStripMenuItem"
        Me.ChartsClientToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ChartsClientToolStripMenuItem.Text = "Charts"
        Me.ChartsClientToolStripMenuItem.Visible = True
        '
        'ApplicationsToolStripMenuItem
        '
        Me.ApplicationsToolStripMenuItem.AccessibleName = "ApplicationsToolStripMenuItem"
        Me.ApplicationsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ApplicationsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ApplicationsToolStripMenuItem.Caption = "Applicants"
        Me.ApplicationsToolStripMenuItem.Checked = False
        Me.ApplicationsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ApplicationsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ApplicationsToolStripMenuItem.Hint = Nothing
        Me.ApplicationsToolStripMenuItem.Id = 27
        Me.ApplicationsToolStripMenuItem.Name = "ApplicationsToolStripMenuItem"
        Me.ApplicationsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ApplicationsToolStripMenuItem.Text = "Applicants"
        Me.ApplicationsToolStripMenuItem.Visible = True
        '
        'ClientBillingToolStripMenuItem
        '
        Me.ClientBillingToolStripMenuItem.AccessibleName = "ClientBillingToolStripMenuItem"
        Me.ClientBillingToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ClientBillingToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ClientBillingToolStripMenuItem.Caption = "Billing Records"
        Me.ClientBillingToolStripMenuItem.Checked = False
        Me.ClientBillingToolStripMenuItem.DropDownItems = CType(resources.GetObject("ClientBillingToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ClientBillingToolStripMenuItem.Hint = Nothing
        Me.ClientBillingToolStripMenuItem.Id = 28
        Me.ClientBillingToolStripMenuItem.Name = "ClientBillingToolStripMenuItem"
        Me.ClientBillingToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ClientBillingToolStripMenuItem.Text = "Billing Records"
        Me.ClientBillingToolStripMenuItem.Visible = True
        '
        'CCRsToolStripMenuItem
        '
        Me.CCRsToolStripMenuItem.AccessibleName = "CCRsToolStripMenuItem"
        Me.CCRsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.CCRsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.CCRsToolStripMenuItem.Caption = "CCRs"
        Me.CCRsToolStripMenuItem.Checked = False
        Me.CCRsToolStripMenuItem.DropDownItems = CType(resources.GetObject("CCRsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.CCRsToolStripMenuItem.Hint = Nothing
        Me.CCRsToolStripMenuItem.Id = 29
        Me.CCRsToolStripMenuItem.Name = "CCRsToolStripMenuItem"
        Me.CCRsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.CCRsToolStripMenuItem.Text = "CCRs"
        Me.CCRsToolStripMenuItem.Visible = True
        '
        'ClientChartOfAccountsToolStripMenuItem
        '
        Me.ClientChartOfAccountsToolStripMenuItem.AccessibleName = "ClientChartOfAccountsToolStripMenuItem"
        Me.ClientChartOfAccountsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ClientChartOfAccountsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ClientChartOfAccountsToolStripMenuItem.Caption = "Chart of Accounts"
        Me.ClientChartOfAccountsToolStripMenuItem.Checked = False
        Me.ClientChartOfAccountsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ClientChartOfAccountsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ClientChartOfAccountsToolStripMenuItem.Hint = Nothing
        Me.ClientChartOfAccountsToolStripMenuItem.Id = 30
        Me.ClientChartOfAccountsToolStripMenuItem.Name = "ClientChartOfAccountsToolStripMenuItem"
        Me.ClientChartOfAccountsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ClientChartOfAccountsToolStripMenuItem.Text = "Chart of Accounts"
        Me.ClientChartOfAccountsToolStripMenuItem.Visible = True
        '
        'ClientInfoToolStripMenuItem
        '
        Me.ClientInfoToolStripMenuItem.AccessibleName = "ClientInfoToolStripMenuItem"
        Me.ClientInfoToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ClientInfoToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ClientInfoToolStripMenuItem.Caption = "Client Info"
        Me.ClientInfoToolStripMenuItem.Checked = False
        Me.ClientInfoToolStripMenuItem.DropDownItems = CType(resources.GetObject("ClientInfoToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ClientInfoToolStripMenuItem.Hint = Nothing
        Me.ClientInfoToolStripMenuItem.Id = 31
        Me.ClientInfoToolStripMenuItem.Name = "ClientInfoToolStripMenuItem"
        Me.ClientInfoToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ClientInfoToolStripMenuItem.Text = "Client Info"
        Me.ClientInfoToolStripMenuItem.Visible = True
        '
        'ContactsToolStripMenuItem
        '
        Me.ContactsToolStripMenuItem.AccessibleName = "ContactsToolStripMenuItem"
        Me.ContactsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ContactsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ContactsToolStripMenuItem.Caption = "Contacts"
        Me.ContactsToolStripMenuItem.Checked = False
        Me.ContactsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ContactsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ContactsToolStripMenuItem.Hint = Nothing
        Me.ContactsToolStripMenuItem.Id = 32
        Me.ContactsToolStripMenuItem.Name = "ContactsToolStripMenuItem"
        Me.ContactsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ContactsToolStripMenuItem.Text = "Contacts"
        Me.ContactsToolStripMenuItem.Visible = True
        '
        'CostCentersToolStripMenuItem
        '
        Me.CostCentersToolStripMenuItem.AccessibleName = "CostCentersToolStripMenuItem"
        Me.CostCentersToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.CostCentersToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.CostCentersToolStripMenuItem.Caption = "Cost Centers"
        Me.CostCentersToolStripMenuItem.Checked = False
        Me.CostCentersToolStripMenuItem.DropDownItems = CType(resources.GetObject("CostCentersToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.CostCentersToolStripMenuItem.Hint = Nothing
        Me.CostCentersToolStripMenuItem.Id = 33
        Me.CostCentersToolStripMenuItem.Name = "CostCentersToolStripMenuItem"
        Me.CostCentersToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.CostCentersToolStripMenuItem.Text = "Cost Centers"
        Me.CostCentersToolStripMenuItem.Visible = True
        '
        'DocumentsToolStripMenuItem
        '
        Me.DocumentsToolStripMenuItem.AccessibleName = "DocumentsToolStripMenuItem"
        Me.DocumentsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.DocumentsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.DocumentsToolStripMenuItem.Caption = "Documents"
        Me.DocumentsToolStripMenuItem.Checked = False
        Me.DocumentsToolStripMenuItem.DropDownItems = CType(resources.GetObject("DocumentsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.DocumentsToolStripMenuItem.Hint = Nothing
        Me.DocumentsToolStripMenuItem.Id = 34
        Me.DocumentsToolStripMenuItem.Name = "DocumentsToolStripMenuItem"
        Me.DocumentsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.DocumentsToolStripMenuItem.Text = "Documents"
        Me.DocumentsToolStripMenuItem.Visible = True
        '
        'InsuranceToolStripMenuItem
        '
        Me.InsuranceToolStripMenuItem.AccessibleName = "InsuranceToolStripMenuItem"
        Me.InsuranceToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.InsuranceToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.InsuranceToolStripMenuItem.Caption = "Insurance"
        Me.InsuranceToolStripMenuItem.Checked = False
        Me.InsuranceToolStripMenuItem.DropDownItems = CType(resources.GetObject("InsuranceToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.InsuranceToolStripMenuItem.Hint = Nothing
        Me.InsuranceToolStripMenuItem.Id = 35
        Me.InsuranceToolStripMenuItem.Name = "InsuranceToolStripMenuItem"
        Me.InsuranceToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.InsuranceToolStripMenuItem.Text = "Insurance"
        Me.InsuranceToolStripMenuItem.Visible = True
        '
        'InterestToolStripMenuItem
        '
        Me.InterestToolStripMenuItem.AccessibleName = "InterestToolStripMenuItem"
        Me.InterestToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.InterestToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.InterestToolStripMenuItem.Caption = "Interest Processes"
        Me.InterestToolStripMenuItem.Checked = False
        Me.InterestToolStripMenuItem.DropDownItems = CType(resources.GetObject("InterestToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.InterestToolStripMenuItem.Hint = Nothing
        Me.InterestToolStripMenuItem.Id = 36
        Me.InterestToolStripMenuItem.Name = "InterestToolStripMenuItem"
        Me.InterestToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.InterestToolStripMenuItem.Text = "Interest Processes"
        Me.InterestToolStripMenuItem.Visible = True
        '
        'KnowledgeBaseSettingsToolStripMenuItem
        '
        Me.KnowledgeBaseSettingsToolStripMenuItem.AccessibleName = "KnowledgeBaseSettingsToolStripMenuItem"
        Me.KnowledgeBaseSettingsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.KnowledgeBaseSettingsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.KnowledgeBaseSettingsToolStripMenuItem.Caption = "KnowledgeBase Settings"
        Me.KnowledgeBaseSettingsToolStripMenuItem.Checked = False
        Me.KnowledgeBaseSettingsToolStripMenuItem.DropDownItems = CType(resources.GetObject("KnowledgeBaseSettingsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.KnowledgeBaseSettingsToolStripMenuItem.Hint = Nothing
        Me.KnowledgeBaseSettingsToolStripMenuItem.Id = 37
        Me.KnowledgeBaseSettingsToolStripMenuItem.Name = "KnowledgeBaseSettingsToolStripMenuItem"
        Me.KnowledgeBaseSettingsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.KnowledgeBaseSettingsToolStripMenuItem.Text = "KnowledgeBase Settings"
        Me.KnowledgeBaseSettingsToolStripMenuItem.Visible = True
        '
        'NotesToolStripMenuItem
        '
        Me.NotesToolStripMenuItem.AccessibleName = "NotesToolStripMenuItem"
        Me.NotesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.NotesToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.NotesToolStripMenuItem.Caption = "Notes"
        Me.NotesToolStripMenuItem.Checked = False
        Me.NotesToolStripMenuItem.DropDownItems = CType(resources.GetObject("NotesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.NotesToolStripMenuItem.Hint = Nothing
        Me.NotesToolStripMenuItem.Id = 38
        Me.NotesToolStripMenuItem.Name = "NotesToolStripMenuItem"
        Me.NotesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.NotesToolStripMenuItem.Text = "Notes"
        Me.NotesToolStripMenuItem.Visible = True
        '
        'ClientPostingCodesToolStripMenuItem
        '
        Me.ClientPostingCodesToolStripMenuItem.AccessibleName = "ClientPostingCodesToolStripMenuItem"
        Me.ClientPostingCodesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ClientPostingCodesToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ClientPostingCodesToolStripMenuItem.Caption = "Posting Codes"
        Me.ClientPostingCodesToolStripMenuItem.Checked = False
        Me.ClientPostingCodesToolStripMenuItem.DropDownItems = CType(resources.GetObject("ClientPostingCodesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ClientPostingCodesToolStripMenuItem.Hint = Nothing
        Me.ClientPostingCodesToolStripMenuItem.Id = 39
        Me.ClientPostingCodesToolStripMenuItem.Name = "ClientPostingCodesToolStripMenuItem"
        Me.ClientPostingCodesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ClientPostingCodesToolStripMenuItem.Text = "Posting Codes"
        Me.ClientPostingCodesToolStripMenuItem.Visible = True
        '
        'ReportingToolStripMenuItem2
        '
        Me.ReportingToolStripMenuItem2.AccessibleName = "ReportingToolStripMenuItem2"
        Me.ReportingToolStripMenuItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ReportingToolStripMenuItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ReportingToolStripMenuItem2.Caption = "Reporting"
        Me.ReportingToolStripMenuItem2.Checked = False
        Me.ReportingToolStripMenuItem2.DropDownItems = CType(resources.GetObject("ReportingToolStripMenuItem2.DropDownItems"), System.Collections.ArrayList)
        Me.ReportingToolStripMenuItem2.Hint = Nothing
        Me.ReportingToolStripMenuItem2.Id = 40
        Me.ReportingToolStripMenuItem2.Name = "ReportingToolStripMenuItem2"
        Me.ReportingToolStripMenuItem2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ReportingToolStripMenuItem2.Text = "Reporting"
        Me.ReportingToolStripMenuItem2.Visible = True
        '
        'mniReserveAssetManagement
        '
        Me.mniReserveAssetManagement.AccessibleName = "mniReserveAssetManagement"
        Me.mniReserveAssetManagement.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniReserveAssetManagement.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniReserveAssetManagement.Caption = "Reserve/Asset Management"
        Me.mniReserveAssetManagement.Checked = False
        Me.mniReserveAssetManagement.DropDownItems = CType(resources.GetObject("mniReserveAssetManagement.DropDownItems"), System.Collections.ArrayList)
        Me.mniReserveAssetManagement.Hint = Nothing
        Me.mniReserveAssetManagement.Id = 41
        Me.mniReserveAssetManagement.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniReserveAssetManagement.Text = "Reserve/Asset Management"
        Me.mniReserveAssetManagement.Visible = True
        '
        'TransactionAccountsToolStripMenuItem1
        '
        Me.TransactionAccountsToolStripMenuItem1.AccessibleName = "TransactionAccountsToolStripMenuItem1"
        Me.TransactionAccountsToolStripMenuItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.TransactionAccountsToolStripMenuItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.TransactionAccountsToolStripMenuItem1.Caption = "Transaction Accounts"
        Me.TransactionAccountsToolStripMenuItem1.Checked = False
        Me.TransactionAccountsToolStripMenuItem1.DropDownItems = CType(resources.GetObject("TransactionAccountsToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.TransactionAccountsToolStripMenuItem1.Hint = Nothing
        Me.TransactionAccountsToolStripMenuItem1.Id = 42
        Me.TransactionAccountsToolStripMenuItem1.Name = "TransactionAccountsToolStripMenuItem1"
        Me.TransactionAccountsToolStripMenuItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.TransactionAccountsToolStripMenuItem1.Text = "Transaction Accounts"
        Me.TransactionAccountsToolStripMenuItem1.Visible = True
        '
        'VendorsToolStripMenuItem3
        '
        Me.VendorsToolStripMenuItem3.AccessibleName = "VendorsToolStripMenuItem3"
        Me.VendorsToolStripMenuItem3.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.VendorsToolStripMenuItem3.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.VendorsToolStripMenuItem3.Caption = "Vendors"
        Me.VendorsToolStripMenuItem3.Checked = False
        Me.VendorsToolStripMenuItem3.DropDownItems = CType(resources.GetObject("VendorsToolStripMenuItem3.DropDownItems"), System.Collections.ArrayList)
        Me.VendorsToolStripMenuItem3.Hint = Nothing
        Me.VendorsToolStripMenuItem3.Id = 43
        Me.VendorsToolStripMenuItem3.Name = "VendorsToolStripMenuItem3"
        Me.VendorsToolStripMenuItem3.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.VendorsToolStripMenuItem3.Text = "Vendors"
        Me.VendorsToolStripMenuItem3.Visible = True
        '
        'GroupToolStripMenuItem
        '
        Me.GroupToolStripMenuItem.AccessibleName = "GroupToolStripMenuItem"
        Me.GroupToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.GroupToolStripMenuItem.Caption = "Group Dashboard"
        Me.GroupToolStripMenuItem.Checked = False
        Me.GroupToolStripMenuItem.DropDown = Nothing
        Me.GroupToolStripMenuItem.DropDownItems = CType(resources.GetObject("GroupToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.GroupToolStripMenuItem.Hint = Nothing
        Me.GroupToolStripMenuItem.Id = 44
        Me.GroupToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommonAreasToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ContactListToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GroupInfoToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.InspectionsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GroupPlatMapToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GroupUnitListToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GroupLockboxSettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ChartsGroupToolStripMenuItem)})
        Me.GroupToolStripMenuItem.Name = "GroupToolStripMenuItem"
        Me.GroupToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.GroupToolStripMenuItem.Text = "Group Dashboard"
        Me.GroupToolStripMenuItem.Visible = True
        '
        'CommonAreasToolStripMenuItem
        '
        Me.CommonAreasToolStripMenuItem.AccessibleName = "CommonAreasToolStripMenuItem"
        Me.CommonAreasToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.CommonAreasToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.CommonAreasToolStripMenuItem.Caption = "Common Area List"
        Me.CommonAreasToolStripMenuItem.Checked = False
        Me.CommonAreasToolStripMenuItem.DropDownItems = CType(resources.GetObject("CommonAreasToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.CommonAreasToolStripMenuItem.Hint = Nothing
        Me.CommonAreasToolStripMenuItem.Id = 45
        Me.CommonAreasToolStripMenuItem.Name = "CommonAreasToolStripMenuItem"
        Me.CommonAreasToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.CommonAreasToolStripMenuItem.Text = "Common Area List"
        Me.CommonAreasToolStripMenuItem.Visible = True
        '
        'ContactListToolStripMenuItem
        '
        Me.ContactListToolStripMenuItem.AccessibleName = "ContactListToolStripMenuItem"
        Me.ContactListToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ContactListToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        '
        'CompMgmtCostCentersToolStripMenuItem
        '
        Me.CompMgmtCostCentersToolStripMenuItem.Visible = True
        '
        'CompMgmtBillingMatrixToolStripMenuItem
        '
        Me.CompMgmtBillingMatrixToolStripMenuItem.AccessibleName = "CostCentersToolStripMenuItem"
        Me.CompMgmtBillingMatrixToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
    End Sub

End Class
