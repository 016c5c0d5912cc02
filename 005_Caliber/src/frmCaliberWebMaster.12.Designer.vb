Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkDLCDesc3 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCDesc2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCDesc1 As ControlsLib.TGCheckBox
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents tlDocs As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colDocs As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gcDocs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDocs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SplitContainerControl2 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents tlLinks As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colLinks As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents gcLinks As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvLinks As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Panel2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tsDocsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsDocs As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsDocsAddFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsAddDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsFiles As DevExpress.XtraBars.Bar
    Friend WithEvents tsFilesView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesAddDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilesDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkHideMailMatrix As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCOwnersCanView As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCOwnersCanView As ControlsLib.TGCheckBox
    Friend WithEvents btnPropagateProviderSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
