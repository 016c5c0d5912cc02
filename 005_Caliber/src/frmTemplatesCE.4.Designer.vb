Partial Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tsbNewTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbSaveTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbLoadTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popLoadTemplates As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tsbLoadDifferentTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbLoadBlankTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbCopyThisTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbTemplateDemoData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbTemplateDemoDataHighlightColor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popHighlightColors As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tsbColorNone As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbColorBlue As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbColorCyan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbColorGreen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbColorMagenta As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbColorRed As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbColorYellow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowHideFieldCodeChooserNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbGroupByUsageNew As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightNone As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightBlue As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightCyan As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightGreen As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightMagenta As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightRed As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbHighlightYellow As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem7 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsFM As DevExpress.XtraBars.Bar
    Friend WithEvents tsbFMFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbFMEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbFMTools As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popFileNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFileSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilePrintFieldCodes As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popFileClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEdit As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popTools As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popEditCopyAssignment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditPasteAssignment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditDemoData As DevExpress.XtraBars.BarButtonItem
End Class
