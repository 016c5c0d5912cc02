Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkCWLayout As ControlsLib.TGCheckBox
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbDLResetToMaster As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbViewClientContactDirectory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbViewContactDirectory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents tlDocs As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colDocs As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents gcDocs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDocs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerControl2 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents tlLinks As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colLinks As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents gcLinks As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvLinks As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents tsDocsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsDocs As DevExpress.XtraBars.Bar
    Friend WithEvents tsDocsUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsAddFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsAddDocument As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsHide As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsFiles As DevExpress.XtraBars.Bar
    Friend WithEvents tsFilesView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesUp As DevExpress.XtraBars.BarButtonItem
End Class
