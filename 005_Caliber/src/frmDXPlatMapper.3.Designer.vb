Partial Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents mnuEditSetCalibrationPoints As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditPoint1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditPoint2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuEditPointsCancel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuImageImportPlatImage As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuImageResize As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuImageRemovePlatImage As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuViewImage As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuViewMappings As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuViewOutline As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuViewText As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuViewSaveCurrentViewAsImage As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tsbPoints As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbRectangle As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbCircle As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuEditPoints As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuEditRectangle As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuEditCircle As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItem35 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem36 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem37 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents mnuSelectorMappingType As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuSelectorSortBy As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuSelectorMappingTypeUnit As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorMappingTypeCommonArea As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorMappingTypeAsset As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorMappingTypeSubGroup As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorSortByLotNumber As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorSortByAddress As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorSortByAddressShowUnitNumberFirst As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSelectorSortByUnitNumber As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
End Class
