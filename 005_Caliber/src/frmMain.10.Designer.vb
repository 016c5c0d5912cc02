Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents PassesBadgesAndKeysToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AccountPlatMapToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AccountUnitListToolStripMenuItem As DJBarButtonItem
    Friend WithEvents UnitDetailsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents VehiclesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents SaveLayoutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RestoreDefaultLayoutsToolStripMenuItem As DJBarSubItem
    Friend WithEvents StandardLayoutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AccountingLayoutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ImportDashboardLayoutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ExportDashboardLayoutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniEnableSnapping As DJBarButtonItem
    Friend WithEvents ThemeMenu As DJBarSubItem
    Friend WithEvents mniDevExpress_Style As DJBarButtonItem
    Friend WithEvents mniDevExpress_Dark_Style As DJBarButtonItem
    Friend WithEvents mniVS2010 As DJBarButtonItem
    Friend WithEvents mniSeven_Classic As DJBarButtonItem
    Friend WithEvents mniOffice_2010_Blue As DJBarButtonItem
    Friend WithEvents mniOffice_2010_Black As DJBarButtonItem
    Friend WithEvents mniOffice_2010_Silver As DJBarButtonItem
    Friend WithEvents mniOffice_2013 As DJBarButtonItem
    Friend WithEvents mniOffice_2013_Dark_Gray As DJBarButtonItem
    Friend WithEvents mniOffice_2013_Light_Gray As DJBarButtonItem
    Friend WithEvents mniVisual_Studio_2013_Blue As DJBarButtonItem
    Friend WithEvents mniVisual_Studio_2013_Light As DJBarButtonItem
    Friend WithEvents mniVisual_Studio_2013_Dark As DJBarButtonItem
    Friend WithEvents mniOffice_2016_Colorful As DJBarButtonItem
    Friend WithEvents mniOffice_2019_White As DJBarButtonItem
    Friend WithEvents mniWxi As DJBarButtonItem
    Friend WithEvents mniMelribexCustomTheme As DJBarButtonItem
    Friend WithEvents mniBezier As DJBarButtonItem
    Friend WithEvents mniOffice_2016_Dark As DJBarButtonItem
    Friend WithEvents mniLiquid_Sky As DJBarButtonItem
End Class
