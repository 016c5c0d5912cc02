' Declares part of a DevExpress XtraForm: event-bound controls (check boxes, a directory toolbar
' with a standalone dock host, a button and a menu item) plus private state holding a data set,
' two tree-list root nodes, the current web settings and two directory listing options.
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports Common_Objects
Imports DevExpress.Utils.Drawing
Imports ControlsLib
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class bind to these controls'
    ''' events, and assigning a new control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents chkCCArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents chkCArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents btnDirectorySettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDirectory As DevExpress.XtraBars.Bar
    Friend WithEvents tsDirectoryContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents chkCNotifications As ControlsLib.TGCheckBox
    Friend WithEvents chkCCNotifications As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowAddress As ControlsLib.TGCheckBox
    Friend WithEvents btnFailMessage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkACHAllowManual As ControlsLib.TGCheckBox
    Friend WithEvents chkACHAllowDistribution As ControlsLib.TGCheckBox
    Friend WithEvents CopyDocumentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkNotifyMgmtCo As ControlsLib.TGCheckBox

    ''' <summary>
    ''' Class-level Dim fields are Private and hold Nothing until assigned, so any code reading them
    ''' must run after they are set.
    ''' </summary>
    Dim ds As System.Data.DataSet
    Dim rootNode As TreeListNode
    Dim rootLinkNode As TreeListNode
    Dim curWebSettings As Common_Objects.CaliberWebSettings
    Dim dloClientContact As DirectoryListingOption
    Dim dloContact As DirectoryListingOption

End Class
