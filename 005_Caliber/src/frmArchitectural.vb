' Declares the controls and private state of frmArchitectural, a DevExpress XtraForm whose class
' is split across partial files. Every control field is Friend WithEvents, so handlers elsewhere
' in the class can bind through Handles clauses and follow a field when it is reassigned. The
' controls include seven tab pages, eight DevExpress bars with their button items, data grids,
' grid views and action buttons. The private fields below hold the records the form works on and
' stay empty until other code assigns them, and ItemUpdated is declared for outside subscribers.
Imports System
Imports System.Data.SqlClient
Imports Common_Objects
Imports Common_Functions
Imports ArcClasses
Imports System.Drawing.Printing
Imports CDAcha
Imports Caliber.Base.Utilities


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Disposing this container disposes every component added to it, so components registered here
    ''' are released with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because the field is WithEvents, assigning a different grid to it detaches every
    ''' Handles-bound handler from the old grid and attaches it to the new one, while setting it to
    ''' Nothing leaves those handlers attached to no grid.
    ''' </summary>
    Friend WithEvents dgDocs As ControlsLib.DJDataGridView
    ''' <summary>
    ''' These column names are designer defaults and do not say which data each column shows, so
    ''' code that reads cells should go by the column field rather than by the column's position.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn53 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn54 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblRequestNumber As System.Windows.Forms.Label
    Friend WithEvents txtApplicationNumber As ControlsLib.DJTextBox
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRequestType As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpArchitecturalInfoDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpActionsDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpFeesDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpCheckListItemsDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpNotesDX As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' A StandaloneBarDockControl lets a DevExpress bar dock inside a container such as a tab page
    ''' instead of on a form edge, and six of them are declared in this class.
    ''' </summary>
    Friend WithEvents tsNotesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tpDocumentsDX As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' Bars and BarButtonItems are registered with this BarManager, which places each bar in its
    ''' dock control and raises ItemClick for each item.
    ''' </summary>
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsNotesDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbViewNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintNoteDX As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' These four dock controls are the BarManager's docking areas on the form edges, kept apart
    ''' from the standalone dock controls placed inside pages.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsDocumentsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsDocumentsDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbViewDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tpLetters As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents dgLetters As ControlsLib.DJDataGridView
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReprint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' gvActions and gvSteps are XtraGrid views, and because they are WithEvents fields, their row
    ''' and cell events can be handled through Handles clauses.
    ''' </summary>
    Friend WithEvents gvActions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvSteps As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnApprove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnReject As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents actionsdock As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiViewDetails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDeleteAction As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StandaloneBarDockControl2 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents mnuSteps As DevExpress.XtraBars.Bar
    Friend WithEvents bbiAddStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRemoveStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiInsert As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAdvanceStage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnProcessSteps As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblCurrentStatus As Label
    Friend WithEvents lblProcessName As Label
    Friend WithEvents lblNextStage As Label
    Friend WithEvents bardockfees As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiViewFee As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReverseFee As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' mniDeleteStep is a standard WinForms ContextMenuStrip outside the BarManager, so its item
    ''' raises the ToolStripMenuItem Click event rather than ItemClick.
    ''' </summary>
    Friend WithEvents mniDeleteStep As ContextMenuStrip
    Friend WithEvents DeleteStepToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' These object references start as Nothing. Any member access before they are assigned throws
    ''' a NullReferenceException, so code that runs early must check them first.
    ''' </summary>
    Private mArcProcess As ArchitecturalProcess
    Private mArcItem As ArchitecturalItem
    Private mCarc As ClientArchitectural
    Private mCurUnit As Unit
    ''' <summary>
    ''' This starts at 0 until it is assigned, so 0 cannot be told apart from an account that has
    ''' not been set.
    ''' </summary>
    Private mCurUnitAccountID As Integer
    ''' <summary>
    ''' This reference is separate from mCurUnitAccountID, so changing the account ID does not
    ''' update it, and whatever assigns one has to keep the other in step.
    ''' </summary>
    Private mCurUnitAccountPrimaryContact As UnitAccountContact
    Private curGroup As Group
    Private curClient As Client
    ''' <summary>
    ''' The pending action is a single field rather than a collection, so at most one action is held
    ''' at a time, and assigning another replaces the earlier reference.
    ''' </summary>
    Private PendingArchitecturalAction As ArchitecturalAction

    ''' <summary>
    ''' This also defaults to 1/1/0001 12:00 AM until assigned, so a check for an unset date has to
    ''' compare against Date.MinValue.
    ''' </summary>
    Private NextActionDate As Date

    ''' <summary>
    ''' The type is qualified with ArcClasses, a namespace that is also imported above, so the full
    ''' name fixes which ArchitecturalStage type is meant regardless of the other imports.
    ''' </summary>
    Private mCurStage As ArcClasses.ArchitecturalStage
    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached, so callers that never
    ''' subscribe receive no updates and no error is raised.
    ''' </summary>
    Public Event ItemUpdated As ItemUpdatedEventHandler
End Class
