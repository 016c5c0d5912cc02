Imports CaliberData
Imports SharedObjects
Imports CommonObjects
Imports Caliber.Base
Imports Reports
Imports DevExpress.XtraEditors
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's cleanup still runs if disposing the
        ' component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call. When disposing is False,
            ' the call comes from finalization, and other managed objects may already have been
            ' collected. The container stays Nothing when the designer created no components that
            ' need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbiPrint As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' An untyped ArrayList, so callers cast each item when they read it.
    ''' </summary>
    Private mARClientGLAccounts As ArrayList

    ''' <summary>
    ''' Because this field is WithEvents, handlers that name cb in a Handles clause detach from the
    ''' old combo and attach to the new one each time the field is reassigned.
    ''' </summary>
    Private WithEvents cb As ControlsLib.BMComboBox

    Private mARAccountsChanged As ArrayList

    Private mDocBMP As System.Drawing.Bitmap


    Private mlGLEntriesForReport As List(Of GeneralLedgerEntry)
    Private mlGLReversalEntriesForReport As List(Of GeneralLedgerEntry)

    Private mDSSource As DataSet
    Private mDTMaster As DataTable
    Private mSaveTimer As Timer


    ''' <summary>
    ''' This worker is not WithEvents, so Handles clauses cannot target it. Its DoWork and
    ''' completion handlers have to be attached with AddHandler.
    ''' </summary>
    Private bwChangeClient As BackgroundWorker

    ' The following variable tracks if we have loaded our entries yet or not.
    ' Ensures that a client switch before entries are loaded will be maintained.
End Class
