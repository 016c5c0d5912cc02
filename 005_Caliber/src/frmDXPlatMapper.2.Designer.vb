Partial Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tsbDrawingStyle As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tsbPointer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbLinkedMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbDoubleClickMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbLinkUnbound As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbStart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEnd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbUndo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbCancel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFileImportPlatData As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFileExportPlatData As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFilePrint As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFileSave As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFileClose As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditUndoLastPoint As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditEditSelectedMapping As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditDeleteSelectedMapping As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditDeleteAllMappings As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditCancelEdits As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditDrawingStyle As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem17 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem18 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem19 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditLinkedMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItem20 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditDoubleClickMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuEditStartMapping As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditEndMapping As DevExpress.XtraBars.BarSubItem
End Class
