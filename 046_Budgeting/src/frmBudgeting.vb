' Holds the designer-managed controls and private state for a DevExpress budgeting form, and
' cleans up its component container on disposal. The bar items, popup menus and dock controls are
' declared WithEvents so that event handlers can bind to them with Handles clauses. Reference-type
' state fields start as Nothing until something assigns them.
Imports System.Data.SqlClient
Imports CaliberData
Imports AlmeVo
Imports SharedObjects
Imports LoggingService

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not during finalization,
            ' and only if the designer created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always runs, so the base XtraForm releases its own resources on both the disposing
            ' and finalizing paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents bmiImportBudgetToolStripMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiPrintToolStripMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiCloseToolStripMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ViewPopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bmiShowOnlyItemsWithBudgetAMount As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiShowOnlyIncomeExpense As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiShowCategoryHeaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bmiFullMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiMonthAbbrevLower As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiMonthUpper As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ActionsPopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bmiCreateNewBudgetFromCurrent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bmiCreateNewBudgetFromAct As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgTotals As ControlsLib.BMDataGridView
    Friend WithEvents gvTotals As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pbMainBudgetingHelp As System.Windows.Forms.PictureBox

	''' <summary>
	''' These object references start as Nothing, so code must assign them before using their
	''' members.
	''' </summary>
	Private mgmtco As Common_Objects.MgmtCo
	Private mcore As DataCore.Core

	Private curClient As Common_Objects.Client
	Private curBudget As Common_Objects.Budget


	Private arClients As ArrayList

	Private mDT As DataTable
	Private mDTTotals As DataTable
	Private mNetTotalRow As DataRow
	''' <summary>
	''' As a Decimal this starts at 0, not Nothing.
	''' </summary>
	Private eTot As Decimal
	Private mARCategories As List(Of ComboObj)
	Private mDTSource As DataTable
	Private mARAccountRow As DataRow
	Private mNetIncomeRow As DataRow

End Class
