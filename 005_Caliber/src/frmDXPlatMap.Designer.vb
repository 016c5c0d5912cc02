<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pnlBack As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pbPlat As PictureBox
    Friend WithEvents pnlPlat As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents tsbZoom As DevExpress.XtraBars.BarSubItem
    Friend WithEvents FitToScreenToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ActualSizeToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu800 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu400 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu200 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu100 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu75 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu50 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnu25 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbPlatMapper As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents imgIndicators As DevExpress.Utils.ImageCollection
    Friend WithEvents tsbIndicator As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbMode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tsbMapTypes As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tscboMapTypes As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgModes As DevExpress.Utils.ImageCollection
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewViolationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMaintenanceIssueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniArcRequest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenViolationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewViolationHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LinkToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoogleMapsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapQuestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZillowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Private zs As ZoomStates
    Private platBMP As System.Drawing.Bitmap
    Private mCurCF As Common_Objects.CustomField
    Private uDS As System.Data.DataSet
    Private curUnit As Common_Objects.Unit
    Private MouseOverUnit As Common_Objects.Unit
    Private MouseOverCommonArea As Common_Objects.CommonArea
    Private MouseOverSubGroup As Common_Objects.Group
    Private mSelectedSubGroup As Common_Objects.Group
    Private curMappingType As AlmeVo.Enums.MappingTypes

    Public Event UnitSelected As UnitSelectedEventHandler
    Public Event UnitDoubleClicked As UnitDoubleClickedEventHandler
    Public Event CommonAreaSelected As CommonAreaSelectedEventHandler
    Public Event SubGroupSelected As SubGroupSelectedEventHandler
    Public Event SubGroupDoubleClicked As SubGroupDoubleClickedEventHandler
    Public Event ToggleStateChanged As ToggleStateChangedEventHandler
    Public Event ToggleModeChanged As ToggleModeChangedEventHandler

End Class
