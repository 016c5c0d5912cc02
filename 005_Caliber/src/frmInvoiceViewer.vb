' Declares the designer-generated half of a user control that shows invoices in a grid with a
' toolbar of actions above it. The fields hold the grid, its columns, the toolbar items and
' editors, plus references to an invoice-entry form, a vendor-management form, a viewer
' configuration and an invoice-entry object. Dispose runs in a fixed order: it unhooks the control
' from two factory events, raises ToolboxClosed, disposes the component container, and then calls
' the base Dispose.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colClient As DataGridViewTextBoxColumn
    Friend WithEvents colPayee As DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceNum As DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceDate As DataGridViewTextBoxColumn
    Friend WithEvents colDueDate As DataGridViewTextBoxColumn
    Friend WithEvents colPostedDate As DataGridViewTextBoxColumn
    Friend WithEvents colStatus As DataGridViewTextBoxColumn
    Friend WithEvents colAmount As DataGridViewTextBoxColumn
    Friend WithEvents colBankBalance As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentType As DataGridViewTextBoxColumn
    Friend WithEvents colCreatedBy As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDate As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentProviderStatus As DataGridViewTextBoxColumn
    Friend WithEvents colProviderStatusDate As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The bar manager owns the toolbar and the four dock controls declared below it, which place
    ''' bars along each edge of the control.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents toolbar As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbcboFilters As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bbCheckAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbUncheckAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbShowBalances As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbApprove As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPayInvoices As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbConfigure As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbpbMain As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bbsbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar

    ''' <summary>
    ''' These are the checked and unchecked text marks, kept as a pair, so a change to one should
    ''' keep the two distinct.
    ''' </summary>
    Private Const CHKBOXMRK As String = "þ"
    Private Const UNCHKBOXMRK As String = "o"
    Private mType As Integer
    Private mID As Integer
    ''' <summary>
    ''' WithEvents lets this control handle the entry form's events through Handles clauses.
    ''' </summary>
    Private WithEvents fInv As AP___Invoice_Entry.frmInvoiceEntry
    Private fVM As AP___Vendor_Management.frmDXMain
    Private curIVC As InvoiceViewerConfig
    ''' <summary>
    ''' Raised from Dispose, so subscribers learn when this control is torn down.
    ''' </summary>
    Public Event ToolboxClosed As ToolboxClosedEventHandler
    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if unhooking or raising the event
        ' throws.
        Try
            ' A finalizer call passes False and skips this block, and so does a Nothing container,
            ' which also skips the unhooking and the event.
            If disposing AndAlso components IsNot Nothing Then
                ' Each removal has its own Try, so a failure in the first still lets the second
                ' run, and errors are ignored.
                Try
                    ' Removing the handler stops the factory's event from calling into, or keeping
                    ' alive, a disposed control.
                    RemoveHandler EventFactory.Factory.ViewVendorClicked, AddressOf ViewVendorEventHandler
                Catch ex As Exception

                End Try
                Try
                    RemoveHandler EventFactory.Factory.InvoiceSaved, AddressOf InvoiceSavedEventHandler
                Catch ex As Exception

                End Try
                ' This is raised before the components are disposed, so handlers still find them
                ' intact.
                RaiseEvent ToolboxClosed()
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
