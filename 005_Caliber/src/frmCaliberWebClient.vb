' Holds the designer-declared controls and the private state of a DevExpress form for one client:
' a client object, two CaliberWebSettings instances plus CC settings, two tree roots, a dataset,
' directory listing options, payment provider ID lists, directory settings and a logger.
Imports System.ComponentModel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports EO.WebEngine
Imports UX.Directory.Lib
Imports UX.Directory.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this partial class bind to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents tsFilesDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkHideMailMatrix As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCOwnersCanView As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCOwnersCanView As ControlsLib.TGCheckBox
    Friend WithEvents chkCArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents chkCCArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents tsbDirectorySettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkCNotifications As ControlsLib.TGCheckBox
    Friend WithEvents chkCCNotifications As ControlsLib.TGCheckBox
    Friend WithEvents chkACHAllowManual As ControlsLib.TGCheckBox
    Friend WithEvents chkACHAllowDistribution As ControlsLib.TGCheckBox
    Friend WithEvents CopyDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOpenWizard As ControlsLib.DJButton
    Friend WithEvents chkArcNotifyMgmtCo As ControlsLib.TGCheckBox
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl

    Private curClient As Common_Objects.Client
    Private gblSettings As Common_Objects.CaliberWebSettings
    ''' <summary>
    ''' Same type as gblSettings, so the two fields can hold separate instances.
    ''' </summary>
    Private clientSettings As Common_Objects.CaliberWebSettings
    Private ccSettings As Common_Objects.CaliberWebCCSettings
    ''' <summary>
    ''' Two separate roots, so one TreeList node hierarchy can hang under each.
    ''' </summary>
    Private rootNode As TreeListNode
    Private rootLinkNode As TreeListNode
    ''' <summary>
    ''' Created at declaration, so it is non-Nothing from construction until reassigned.
    ''' </summary>
    Private ds As System.Data.DataSet = New DataSet

    Private dloContact As Common_Objects.DirectoryListingOption

    Private curDLOClientContact As ClientContactDirectoryListingOption

    ''' <summary>
    ''' Not created here; both lists stay Nothing until assigned.
    ''' </summary>
    Private mAllPaymentProviders As List(Of Integer)
    Private mDefaultPaymentProviders As List(Of Integer)
    ''' <summary>
    ''' Dim at class level gives Private access, the same as the Private fields.
    ''' </summary>
    Dim mDirectoryContactSettings As UtilityClasses.Directory.DirectorySetting
    Dim mDirectoryClientContactSettings As UtilityClasses.Directory.DirectorySetting
    Private _logger As Serilog.ILogger
End Class
