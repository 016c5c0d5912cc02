' Declares one part of a designer-generated partial DevExpress form: its component container, the
' context and print menu items, two picture edits, and private fields for the current vendor,
' printing, background loading and a data set. Dispose releases the component container and then
' defers to the base form.
Imports CommonClasses
Imports Common_Objects
Imports APClasses
Imports System.Drawing.Printing
Imports ControlsLib
Imports DataCore
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports APApplicationLayer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose(True); during
        ' finalization other managed objects may already be gone, so only the base cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always called, so the form's own handle and child controls are released even when there
        ' is no component container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these bar items' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents mnuPrintSelectedVendor As DevExpress.XtraBars.BarSubItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents cmnuNewVendor As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuImport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuExport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuDelete As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuSave As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuPrint As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' Unlike the sub-items, a BarCheckItem keeps a checked state that toggles when it is clicked.
    ''' </summary>
    Friend WithEvents cmnuGroupByVendorName As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents cmnuPrintVendorList As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuPrintSelectedVendor As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuToXML As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuVendorIDListToExcel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuPrintVendorPaymentInvoiceReport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents pbGear As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbClear As DevExpress.XtraEditors.PictureEdit

    Private mCurVendor As Vendor

    Private pd As PrintDocument

    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a pool thread, so that work must not touch form controls
    ''' directly; ProgressChanged and RunWorkerCompleted are raised back on the UI thread.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatusWithProgressBar

    'This variable is used for the Print document
    Private streamToPrint As System.IO.StreamReader

    Private mVSSettings As VendorSearchSettings
    Private FirstControl As System.Windows.Forms.Control

    Private mDS As DataSet

    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

End Class
