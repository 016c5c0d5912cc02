' Declares the fields and cleanup for a transaction account form that also serves as
' ITransactionAccountView. The fields cover the grid view, a toolbar bar manager with its buttons
' and dock areas, the current account, transaction and contact, and background workers and
' integration objects whose events the class handles. Two cached row sets are kept, one for hidden
' rows and one for all rows. Each set pairs a DataTable with lists of transactions, visibility
' flags and colors. Dispose frees the component container before the base form runs its own
' cleanup.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports System.Data.SqlClient
Imports Common_Objects
Imports Common_Objects.Utils
Imports CommonClasses
Imports AllianceAPI.ABSDebitCardReturnedItemsXMLTemplate
Imports QUAVENO
Imports ZalnoTia
Imports Serilog
Imports Serilog.Context
Imports CaliberData
Imports CaliberData.Core
Imports Telmevia.AP.BLL

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit Dispose call, not from a finalizer, where
            ' managed objects may already be gone; a Nothing container means there is nothing to
            ' free.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form still releases its window handle and resources
            ' even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gvmain As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar5 As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' Each button is declared WithEvents so handler methods can attach to its click with a Handles
    ''' clause instead of wiring it by hand.
    ''' </summary>
    Private WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbShowReversals As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbNotationColumn As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbReverse As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbRefund As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbChangeTransactionAccounts As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbApplyPayments As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbLateHistory As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbPrintCouponBook As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbCalculateInterest As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbBreakdownbyPC As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbPreviewStatement As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbOpenChargeReport As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbNotes As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbDeposits As DevExpress.XtraBars.BarButtonItem
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

#Region " Form Members "

    ''' <summary>
    ''' These hold the current selection that the toolbar actions work on; each stays Nothing until
    ''' a row or account has been loaded.
    ''' </summary>
    Private mCurUnitAccount As UnitAccount
    Private mCurUnitTransactionAccount As TransactionAccount
    Private mCurTransaction As ARTransaction
    Private mDGVRows As List(Of DataGridViewRow)
    Private mPriContact As Contact


    Private lRect As System.Drawing.Rectangle
    Private rRect As System.Drawing.Rectangle


    'track doc codes, posting dates and amounts
    'check for delinquency


    'dim transaction account objects for reversing, refunding, breaking down by concept codes
    Private mARTAcctObjects As ArrayList

#End Region


    Private WithEvents fNotes As frmNotesHolder
    'a form for notes

    Private mNotesSize As Size

    'everything related to viewing a check
    Public WithEvents bwViewCheckQUAVENO As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A BackgroundWorker started from the UI thread runs DoWork on a pool thread and raises its
    ''' completion event back on the UI thread, so completion handlers can update the form directly.
    ''' </summary>
    Public WithEvents bwViewCheckELMENIA As System.ComponentModel.BackgroundWorker
    Public WithEvents bwViewCouponELMENIA As System.ComponentModel.BackgroundWorker
    Public WithEvents bwViewCheckIntegratedBank As System.ComponentModel.BackgroundWorker

    Private WithEvents fStatus As frmStatus

    Private WithEvents talbero As QUAVENO.Integration
    Private WithEvents elmenia As ZalnoTia.AllianceAPI

    Private artS As ARTSettings

    Private fView As frmViewARTransactionRecord
    Private fEdit As frmAREntry

    'return item wizard

    'new transactions or reloading

    'transaction sources
    Private mHiddenRowsSource As DataTable
    ''' <summary>
    ''' Together with mHiddenRowsSource, these form the hidden-row set, mirrored by the mAll fields
    ''' for the full row set; when one set is refreshed, all of its members should be replaced
    ''' together so they stay consistent with each other.
    ''' </summary>
    Private mHiddenARTS As ArrayList
    Private mHiddenVisibles As List(Of Boolean)
    Private mHiddenCustomColors As ArrayList

    Private mAllRowsSource As DataTable
    Private mAllARTS As ArrayList
    Private mAllVisibles As List(Of Boolean)
    Private mAllCustomColors As ArrayList

    'show balance zero account

    Private mStandardHighlightColor As Color

End Class
