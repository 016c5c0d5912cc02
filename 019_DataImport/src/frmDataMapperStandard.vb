' The designer-managed half of a DevExpress form: it declares the numeric, label and text
' controls, a bar manager with menu buttons and dock controls, a progress bar and status label,
' and private fields holding datasets, line rectangles and import objects for the rest of the
' class. Dispose frees the designer's component container before the base form cleans up.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDataMapperStandard
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' Components are freed only on an explicit Dispose (disposing True) and only if the
            ' container was ever created.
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
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents nudBudgYear As ControlsLib.DJNumericUpDown
    Friend WithEvents lblBudgName As ControlsLib.DJLabel
    Friend WithEvents txtBudgName As ControlsLib.DJTextBox
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents pbMain As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents sbMain1 As DevExpress.XtraEditors.LabelControl

    Private mExDS As DataSet
    Private mDS As DataSet
    Private mDTType As DataTable
    Private mLineRegion As Rectangle
    ''' <summary>
    ''' ArrayList is untyped, so items read back must be cast.
    ''' </summary>
    Private mLineRegions As ArrayList
    Private mCurrentSelection As DataGridViewRow
    Private mImport As Import
    Private mImportProcess As ImportDefinition
End Class
