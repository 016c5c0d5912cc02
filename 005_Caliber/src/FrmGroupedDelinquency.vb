' Declares a DevExpress XtraForm whose layout is made of custom labels and check boxes, a grid
' control with several grid views, a bar manager with add, edit, delete and view-note buttons, a
' context menu, an image list and a print dialog. Its Dispose override releases the designer's
' component container before handing off to the base form. Private fields hold state objects: a
' DataSet, a single DataRow, an ArrayList, the current unit, unit account, client, group and
' primary contact, a delinquency and a print engine.
Imports System.Net.Mail
Imports AllianceAPI.CaliberComponents.General
Imports Caliber.API.Modules.Alert
Imports Caliber.API.Modules.Attachment
Imports Caliber.Common_Objects
Imports Common_Objects.CDConstants
Imports AllianceAPI.CaliberComponents.Delinquency
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Components are disposed only on an explicit Dispose call, never on the finalizer
            ' path; the Nothing check covers the case where no component was ever added to the
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and the child controls, so it must run on
            ' every path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and rebinds
    ''' those handlers whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents ViewPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgTrafficLights As System.Windows.Forms.ImageList
    Friend WithEvents Label4 As ControlsLib.DJLabel
    Friend WithEvents lblAddress As ControlsLib.DJLabel
    Friend WithEvents chkOwner As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As ControlsLib.DJLabel
    Friend WithEvents Label8 As ControlsLib.DJLabel
    Friend WithEvents chkOccupant As ControlsLib.TGCheckBox
    Friend WithEvents lblRecipient As ControlsLib.DJLabel
    Friend WithEvents lblHCommunity As ControlsLib.DJLabel
    Friend WithEvents lblHUnitNumber As ControlsLib.DJLabel
    Friend WithEvents lblClient As ControlsLib.DJLabel
    Friend WithEvents lblGroup As ControlsLib.DJLabel
    Friend WithEvents lblLotNumber As ControlsLib.DJLabel
    Friend WithEvents pnlNotesMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlDocsMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dgSummary As DevExpress.XtraGrid.GridControl
    Friend WithEvents RadContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents pd As System.Windows.Forms.PrintDialog
    Friend WithEvents btnCloseDelinquencies As ControlsLib.DJButton
    Friend WithEvents BackstageViewTabItem1 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewTabItem2 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewTabItem3 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewTabItem4 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewTabItem5 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewTabItem6 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    ''' <summary>
    ''' Seven GridView fields are declared against one GridControl, dgSummary.
    ''' </summary>
    Friend WithEvents gvLetters As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvActions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvSummary As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvFees As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvNotes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvCharges As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvDocuments As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    ''' <summary>
    ''' The BarManager owns Bar1 and its four buttons. The four edge dock controls and the
    ''' standalone dock control give its bars places to dock.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiViewNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    ''' <summary>
    ''' mIncomingDS and mSummaryDR are plain ADO.NET objects, so values read from them come back as
    ''' Object and need conversion before use.
    ''' </summary>
    Private mIncomingDS As DataSet
    Private mSummaryDR As DataRow
    ''' <summary>
    ''' ArrayList is untyped, so each item read from mARDelinquencies must be cast back to its real
    ''' type.
    ''' </summary>
    Private mARDelinquencies As ArrayList
    Private mCurUnit As Common_Objects.Unit
    Private mCurUnitAccount As Common_Objects.UnitAccount
    Private mCurClient As Common_Objects.Client
    Private mCurGroup As Common_Objects.Group
    Private mCurUnitAccountPrimaryContact As Common_Objects.UnitAccountContact
    Private mPrimaryDelinquency As Delinquency.Delinquency
    Private pe As CaliberPrinting.PrintEngine

End Class
