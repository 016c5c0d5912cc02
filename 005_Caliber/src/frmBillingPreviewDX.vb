' Declares the designer-managed part of a DevExpress XtraForm. It covers disposal of the form's
' component container, plus WithEvents fields for the link labels, context menu, bar manager,
' toolbar buttons and print button. It also declares the public events the form can raise and
' private state held at class level: current record and client IDs, status forms, a list of row
' snapshots, two fixed limits and data sets.
Imports System.ComponentModel
Imports Caliber.Base.Events
Imports Caliber.Business
Imports CommonObjects = Common_Objects
Imports DevExpress.XtraEditors
Imports CaliberData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base class dispose run even if releasing the container throws.
        Try
            ' Components are released only on an explicit Dispose, when disposing is True, and not
            ' when called from finalization.
            If disposing Then
                ' The container can be Nothing if the designer never created it, so it is checked
                ' first.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance moves
    ''' those bindings to it.
    ''' </summary>
    Friend WithEvents llAdd As ControlsLib.DJLinkLabel
    Friend WithEvents llDelete As ControlsLib.DJLinkLabel
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CreateOneTimeBillingRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents bbIExpandALl As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiCollapseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiHierarchy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton

#End Region

    Private ignoreClose As Integer
    Private dp As System.Windows.Forms.DateTimePicker
    Private mCurBillingRecordID As Integer
    Private mCurClientID As Integer
    ''' <summary>
    ''' Holds Date.MinValue until assigned, since it has no initializer.
    ''' </summary>
    Private mManualPostDate As Date
    Private mFPrg As Common_Objects.frmStatusComplex
    Private floadstat As Common_Objects.frmStatus
    Private fStat As Common_Objects.frmStatus
    ''' <summary>
    ''' Stays Nothing until a list is assigned.
    ''' </summary>
    Private mPostSnapshot As List(Of PostRowSnapshot)
    Private mProgressStage As String
    ''' <summary>
    ''' Both constants are compile-time values, 4 and 3, and cannot change at run time.
    ''' </summary>
    Private Const cBillingPostParallelism As Integer = 4
    Private Const cMaxBillingPostAttempts As Integer = 3
    Private fStatus As Common_Objects.frmStatus
    Private mHomeNode As DevExpress.XtraTreeList.Nodes.TreeListNode

    ''' <summary>
    ''' Until a subscriber attaches, a RaiseEvent on these events does nothing.
    ''' </summary>
    Public Event AddRow As AddRowEventHandler
    Public Event AddRows As AddRowsEventHandler
    Public Event RemoveRows As RemoveRowsEventHandler
    Public Event RemoveRowsByParent As RemoveRowsByParentEventHandler
    Public Event RemoveAllBillingRecordRows As RemoveAllBillingRecordRowsEventHandler
    Public Event RemoveSpecificRows As RemoveSpecificRowsEventHandler
    Public Event NodeChecked As NodeCheckedEventHandler
    Public Event NodeCheckOperationComplete As NodeCheckOperationCompleteEventHandler
    Public Event RaiseSaveSettings As RaiseSaveSettingsEventHandler

    Private mdsClients As System.Data.DataSet
    Private mDSPostingCodes As System.Data.DataSet
    Private mParentObject As Object
    Private mARPostingCodes As List(Of CaliberData.PostingCode)

End Class
