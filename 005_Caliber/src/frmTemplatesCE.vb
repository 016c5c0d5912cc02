' Declares the menu items, background workers, child forms and per-form state of a DevExpress
' XtraForm that works with Template objects in tree lists. Because the class is Partial, any other
' declaration of frmTemplatesCE shares these fields, and the WithEvents modifier lets handlers
' attach to these objects through Handles clauses.
Imports Common_Objects
Imports AlmeVo.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each BarButtonItem raises ItemClick, which a Handles clause can catch because the field is
    ''' declared WithEvents.
    ''' </summary>
    Friend WithEvents popEditDeleteTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popToolsClearLocalCopies As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popToolsCleanupTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintAllFieldCodes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintViolation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintMaintenance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintArchitectural As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintMisc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintEscrow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintDelinquency As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPrintReportCover As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Assigning a new instance to any WithEvents field here detaches Handles-based handlers from
    ''' the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents cmTemplates As ContextMenuStrip
    Friend WithEvents cmAdd As ToolStripMenuItem
    Friend WithEvents cmEdit As ToolStripMenuItem
    Friend WithEvents cmDelete As ToolStripMenuItem
    Friend WithEvents cmSepOne As ToolStripSeparator
    Friend WithEvents cmCopyAssignment As ToolStripMenuItem
    Friend WithEvents cmPasteAssignment As ToolStripMenuItem
    Friend WithEvents cmSepTwo As ToolStripSeparator
    Friend WithEvents cmConvertExistingTemplate As ToolStripMenuItem
    Friend WithEvents btnFixTemplates As Button
    Friend WithEvents bwFixTemplates As System.ComponentModel.BackgroundWorker

#Region "Members"
    ''' <summary>
    ''' Reference fields here start as Nothing until assigned, so code reading curTemplate or any
    ''' TreeListNode field must allow for that.
    ''' </summary>
    Private curTemplate As Template
    Private curNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private ptMouseDown As Point
    Private nMouseDown As DevExpress.XtraTreeList.Nodes.TreeListNode
    ''' <summary>
    ''' Holds the zero value of ObjectStates until assigned.
    ''' </summary>
    Private State As ObjectStates
    Private tLoadType As TemplateLoadTypes
    Private mHomeNodeMain As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private mHomeNodeAssign As DevExpress.XtraTreeList.Nodes.TreeListNode

    ''' <summary>
    ''' Starts as False, the Boolean default.
    ''' </summary>
    Private bCanEdit As Boolean


#End Region

#Region "Status Window"
    ''' <summary>
    ''' Each BackgroundWorker runs DoWork on a thread-pool thread, while ProgressChanged and
    ''' RunWorkerCompleted are raised through the synchronization context it was started under.
    ''' </summary>
    Private WithEvents bwConvertTemplate As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLoadFieldCodeParameters As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLoadDemoData As System.ComponentModel.BackgroundWorker
    Private WithEvents bwSavingTemplate As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLoadRTF As System.ComponentModel.BackgroundWorker

    Private WithEvents fChooser As frmFieldCodeChooser
    Private WithEvents fStatus As frmStatus
    Private WithEvents fDS As CaliberPrinting.frmViewEditDocument


#End Region

#Region "Contacts"

#End Region

End Class
