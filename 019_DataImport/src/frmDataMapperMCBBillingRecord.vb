' Designer half of a partial form class that builds its DevExpress bar and menu items, Windows
' Forms tabs, labels, combo boxes, a grid, a text box and a save dialog. It also declares the
' module-level datasets, tables, import objects and status form that the form's other code works
' with. Dispose releases the designer's component container before the base form cleans up.
Imports ControlsLib
Imports Common_Objects
Imports MCBClasses
Imports ControlsLib.BMDataGridView
Imports DevExpress.XtraEditors.Repository
Imports Common_Classes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' Disposing is False when called from the finalizer, and then managed components must
            ' not be touched. The container stays Nothing when the designer created no components
            ' needing disposal.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running in Finally means the base form always releases its handle and child
            ' controls, whatever happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach event handlers to these
    ''' controls without wiring them up by hand.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pumFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biStatusText As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents progStatus As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager2 As DevExpress.XtraBars.BarManager
    Friend WithEvents tabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents tabClientDefaults As System.Windows.Forms.TabPage
    Friend WithEvents tabImportFile As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblBillingType As System.Windows.Forms.Label
    Friend WithEvents cmbImporttype As ControlsLib.BMComboBox
    Friend WithEvents cmbBillingTypes As ControlsLib.BMComboBox
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents clientDefaultsgv As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents clientDefaultsdgv As ControlsLib.BMDataGridView
    Friend WithEvents cmbPostingCodes As ControlsLib.BMComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFloor As ControlsLib.DJTextBox
    Friend WithEvents cmbTransactionAccount As ControlsLib.BMComboBox
    Friend WithEvents cmbCorporateCostCenter As ControlsLib.BMComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCostCenter As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' A class-level Dim field is Private in Visual Basic, the same as the fields declared Private
    ''' below.
    ''' </summary>
    Dim mExDS As DataSet
    Dim mDS As DataSet
    Dim mDTType As DataTable
    Dim mLineRegion As System.Drawing.Rectangle
    Dim mLineRegions As ArrayList
    Dim mCurrentSelection As DataGridViewRow
    Private mImport As Import
    Private mImportProcess As ImportDefinition
    ''' <summary>
    ''' Keeping the column name in one constant means every lookup by this name uses the same
    ''' spelling.
    ''' </summary>
    Private Const BILLING_MATRIX_ID_COLUMN_NAME As String = "BillingItemID"
    Private mBillingItemsTable As DataTable
    Dim mMasterClientDefaults As BillingImport.McbMasterClientDefaults
    ''' <summary>
    ''' An Integer field starts at 0 until code assigns it.
    ''' </summary>
    Private mCorporateAccountingClient As Integer
    Private fSTatus As frmStatus
End Class
