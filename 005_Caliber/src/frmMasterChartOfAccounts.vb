' Designer half of a DevExpress form. It declares the form's controls as WithEvents fields, so
' that Handles clauses can attach to them: a context menu, a bar-manager toolbar with a search
' box, and a main grid and a search grid. It also holds a few private state fields. Dispose
' releases the designer component container before the base form tears down.
Imports Common_Objects
Imports ControlsLib
Imports System.ComponentModel
Imports AllianceAPI.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs even if releasing the
        ' components throws.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone. The field is also Nothing when the form never needed a component
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Context-menu commands. Being WithEvents fields, each can be wired to a handler by a Handles
    ''' clause rather than by AddHandler.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mniReconcileTransactions As ToolStripMenuItem
    Friend WithEvents sepReports As ToolStripSeparator
    Friend WithEvents ViewReconciliationReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sepCheckingReport As ToolStripSeparator
    Friend WithEvents mniCheckRegister As ToolStripMenuItem
    Friend WithEvents PropagateToToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents sepTransfer As ToolStripSeparator
    Friend WithEvents BankTransferToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pnlSearchResults As Panel
    Friend WithEvents ViewActualBankBalanceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewBankStatementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewPendingTransactionsToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The BarManager owns Bar1 and its items. The four barDockControl fields below are the form
    ''' edges that bars can dock into.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbHideShow As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarCheckItem keeps a checked state that toggles on each click, unlike the plain button
    ''' items around it.
    ''' </summary>
    Friend WithEvents tsbZeroByFiscalYear As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' The search box is a bar item, and its editor is supplied by a repository item rather than by
    ''' a standalone control.
    ''' </summary>
    Friend WithEvents txtSearch As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents SearchTextbox As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarToggleSwitchItem1 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents tsbClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    ''' <summary>
    ''' Each GridControl is paired with a GridView that does the row display: gvSearch for gcSearch
    ''' and gvMain for gcMain.
    ''' </summary>
    Friend WithEvents gcSearch As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSearch As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' None of these fields is given a value here, so each starts as Nothing, or False for the
    ''' Boolean, until it is assigned.
    ''' </summary>
    Private mCurrentClient As Client

    Private bIsMaster As Boolean
    Private mSettings As COAToolboxSettings

    Private dsA As DataSet

    ''' <summary>
    ''' At class scope, Dim declares private fields, the same as the Private fields above.
    ''' </summary>
    Dim talbero As QUAVENO.Integration
    Dim elmenia As ZalnoTia.AllianceAPI

End Class
