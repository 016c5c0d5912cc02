Partial Class frmDXMain
	Inherits DevExpress.XtraEditors.XtraForm


	Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
	Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
	Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
	Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Friend WithEvents mnuFile As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuEdit As DevExpress.XtraBars.BarSubItem
	Friend WithEvents tsbImport As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents tsbGroupByName As DevExpress.XtraBars.BarCheckItem
	Friend WithEvents tsbShowHideInactiveVendors As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents tsbSave As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents tsbSearch As DevExpress.XtraBars.BarCheckItem
	Friend WithEvents mnuNewVendor As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuImport As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuExport As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuSave As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuPrint As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuClose As DevExpress.XtraBars.BarSubItem
	Friend WithEvents mnuDelete As DevExpress.XtraBars.BarSubItem
	Friend WithEvents pnlSearch As DevExpress.XtraEditors.PanelControl
	Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
	Friend WithEvents tvMain As DevExpress.XtraTreeList.TreeList
	Public WithEvents uVend As AP___Vendor_Management.ucVendorInfo
	Friend WithEvents lblRows As System.Windows.Forms.Label
	Friend WithEvents txtActivityType As DevExpress.XtraEditors.TextEdit
	Friend WithEvents txtVendor As DevExpress.XtraEditors.TextEdit
	Friend WithEvents lblActivityType As System.Windows.Forms.Label
	Friend WithEvents lblVendor As System.Windows.Forms.Label
	Friend WithEvents pnlSearchResults As DevExpress.XtraEditors.PanelControl
	Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
	Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents CompanyName As DevExpress.XtraTreeList.Columns.TreeListColumn
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
	Friend WithEvents mnuToXML As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuVendorIDListToExcel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuPrintVendorList As DevExpress.XtraBars.BarSubItem
End Class
