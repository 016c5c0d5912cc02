' Declares the designer half of a DevExpress XtraForm: a grid view, a bar manager with one bar,
' its buttons and four dock controls, plus private fields for the form's state. Dispose releases
' the designer's component container before the base form disposes itself. The private fields hold
' a current transaction, a contact, a row list, two rectangles, settings, two child form
' references, and two groups of four fields with matching types.
Imports Common_Objects
Imports DevExpress.XtraSpellChecker.Forms
Imports SharedObjects.Utility
Imports System.ComponentModel
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws, so the
        ' base form is always disposed.
        Try
            ' components stays Nothing when the designer created no container-owned components,
            ' and it is disposed only on an explicit Dispose call, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gvmain As DevExpress.XtraGrid.Views.Grid.GridView


    ''' <summary>
    ''' The bar manager owns Bar5 and the button items below, and the four dock controls give its
    ''' bars places to dock on the form's top, bottom, left and right edges.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowReversals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNotationColumn As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReverse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefund As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbChangeTransactionAccounts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbApplyPayments As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbLateHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintCouponBook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbCalculateInterest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbBreakdownbyPC As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPreviewStatement As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbOpenChargeReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNotes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeposits As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    Private mCurTransaction As ARTransaction

    Private mDGVRows As List(Of DataGridViewRow)
    Private mPriContact As CommonClasses.Contact

    Private lRect As Rectangle
    Private rRect As Rectangle



    Private mARTAcctObjects As ArrayList


    Private mNotesSize As Size

    Private artS As ARTSettings

    Private fView As frmViewARTransactionRecord
    Private fEdit As frmAREntry

    ''' <summary>
    ''' These four fields match the mAll group below type for type: a DataTable, an ArrayList, a
    ''' list of Boolean flags and another ArrayList.
    ''' </summary>
    Private mHiddenRowsSource As DataTable
    Private mHiddenARTS As ArrayList
    Private mHiddenVisibles As List(Of Boolean)
    Private mHiddenCustomColors As ArrayList

    Private mAllRowsSource As DataTable
    Private mAllARTS As ArrayList
    Private mAllVisibles As List(Of Boolean)
    Private mAllCustomColors As ArrayList

End Class
