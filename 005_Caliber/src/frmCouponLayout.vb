' Holds the designer-side state of a DevExpress form: check boxes named after coupon stub items, a
' bar manager with save, edit, delete and print buttons, and private fields for layout items, a
' coupon bitmap, a font, a mouse start point, a panel and a Graphics object. Dispose releases the
' components container before base disposal.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Caliber.Base
Imports Common_Objects
Imports AlmeVo
Imports APVBCheckPrinting
Imports DevExpress.XtraEditors
Imports ParentForm = DevExpress.XtraEditors.XtraForm


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCouponLayout
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Container for designer-created components, released in Dispose only when it has been
    ''' created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkStubCheckNumLin As ControlsLib.TGCheckBox
    Friend WithEvents chkStubClientName As ControlsLib.TGCheckBox
    Friend WithEvents chkStubAmount As ControlsLib.TGCheckBox
    Friend WithEvents chkStubDueDate As ControlsLib.TGCheckBox
    Friend WithEvents chkStubAccountNum As ControlsLib.TGCheckBox
    Friend WithEvents chkStubSequenceNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkNote As ControlsLib.TGCheckBox
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents chkQRCode As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeCTAImage As ControlsLib.TGCheckBox

    ''' <summary>
    ''' These reference fields start as Nothing until assigned.
    ''' </summary>
    Private bmpCoupon As Bitmap
    Private OCRFont As Font
    ''' <summary>
    ''' Point is a structure, so this starts at (0,0) rather than Nothing.
    ''' </summary>
    Private startMousePoint As System.Drawing.Point

    Private curLI As LayoutItem
    Private curCoupon As CouponSetting

    ''' <summary>
    ''' One LayoutItem field per coupon element; each starts as Nothing.
    ''' </summary>
    Private liSequenceNumber As LayoutItem
    Private liAccountNumber As LayoutItem
    Private liLockboxAccountNumber As LayoutItem
    Private liDueDate As LayoutItem
    Private liAmountDue As LayoutItem
    Private liLateDate As LayoutItem
    Private liLateAmount As LayoutItem
    Private liMakeCheckPayableTo As LayoutItem
    Private liARCCheck21 As LayoutItem
    Private liLockboxAddr As LayoutItem
    Private liUnitAddress As LayoutItem
    Private liMailingAddress As LayoutItem
    Private liOCRLine As LayoutItem

    ''' <summary>
    ''' The stub-prefixed fields, plus liNote and liQRCode, share their names with the check boxes
    ''' declared above.
    ''' </summary>
    Private liStubAccountNum As LayoutItem
    Private liStubAmount As LayoutItem
    Private liStubAmountPaidLn As LayoutItem
    Private liStubCheckNumLin As LayoutItem
    Private liStubClientName As LayoutItem
    Private liStubDueDate As LayoutItem
    Private liStubSequenceNumber As LayoutItem
    Private liNote As LayoutItem
    Private liQRCode As LayoutItem

    Private mCurCouponSize As AlmeVo.Enums.CouponSizes
    Private mPnl As Panel
    Private mGraphics As Graphics

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if releasing the components throws.
        Try
            ' AndAlso short-circuits, so Dispose is never called on a Nothing container; when
            ' disposing is False, the components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
