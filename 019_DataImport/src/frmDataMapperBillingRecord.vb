' Designer-generated half of a DevExpress XtraForm that places a destination grid beneath a
' bar-based menu and status area. The WithEvents fields hold the designer-created controls: a File
' popup menu with New, Open, Save and Exit items, a static status text item and a progress bar
' editor, all docked through two bar managers. The private fields at the end keep the form's
' working state: two DataSets, a DataTable, rectangle regions, the selected grid row, and the
' Import and ImportDefinition objects.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ApplicationServices
Imports CaliberData.Imports.Importing
Imports CaliberData.Imports
Imports ControlsLib
Imports CaliberData
Imports SELLATEC.Globals

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDataMapperBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if releasing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose call. When this runs from
            ' finalization, disposing is False and managed objects are left alone. The Nothing
            ' check covers a form that holds no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose always runs last, after the form's own container, so the base
            ' XtraForm tears down its controls and handle once.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgDestination As ControlsLib.DJWindowsDataGridView
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMain As DevExpress.XtraBars.Bar
    Friend WithEvents bbFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pumFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents biStatusText As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents progStatus As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager2 As DevExpress.XtraBars.BarManager

    Private mExDS As DataSet
    Private mDS As DataSet
    Private mDTType As DataTable
    Private mLineRegion As Rectangle
    Private mLineRegions As ArrayList
    Private mCurrentSelection As DataGridViewRow
    Private mImport As Import
    Private mImportProcess As ImportDefinition

End Class
