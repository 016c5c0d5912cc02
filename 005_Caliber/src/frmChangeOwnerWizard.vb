' Declares the controls and private state of a DevExpress form in a designer-generated partial
' class. Paired grids hold old and new contacts, transactions, violations and maintenance records.
' A bar manager carries a status text item and a progress bar. Every member here is a field or
' event declaration with no logic of its own.
Imports Common_Objects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Container for designer components; it stays Nothing unless something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOldAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOpenAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOldBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The grids come in old/new pairs for contacts, transactions, violations and maintenance, so a
    ''' layout change to one grid usually needs the same change on its partner.
    ''' </summary>
    Friend WithEvents dgNewContacts As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgOldContacts As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgOldTransactions As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgNewTransactions As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgNewViolations As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgOldViolations As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgNewMaintenance As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgOldMaintenance As ControlsLib.DJWindowsDataGridView
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' Edit item paired with the progress-bar repository item declared on the next line.
    ''' </summary>
    Friend WithEvents pbMain As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWONumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Two separate UnitAccount references, one for each side of the old/new pairing that the grids
    ''' follow.
    ''' </summary>
    Private oldUnitAccount As UnitAccount
    Private newUnitAccount As UnitAccount
    Private mExistingUnit As Unit
    Private curTAcct As TransactionAccount
    Private ReviewText As String
    ''' <summary>
    ''' Callers subscribe with AddHandler or through a WithEvents field; RaiseEvent does nothing
    ''' when no handler is attached.
    ''' </summary>
    Public Event Posted As PostedEventHandler
    Private curTAcctTransactions As TAcctTransactions
    ''' <summary>
    ''' Untyped ArrayList, so its items come back as Object and need a cast when read.
    ''' </summary>
    Private mARTAcctArray As ArrayList
    Private mCOAWSettings As ChangeOfOwnerSettings
    Private srcAlert As Alerts.Alert
    ''' <summary>
    ''' Boolean field, False until code sets it.
    ''' </summary>
    Private mbManuallyAddedRows As Boolean

End Class
