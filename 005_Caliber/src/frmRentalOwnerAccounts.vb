' Declares the controls and per-instance state of a form, derived from ToolboxBase, that shows
' rental accounts in a grid inside a split container, with DevExpress toolbars of action buttons.
' The constructor builds every control through InitializeComponent before any other code can touch
' them. Dispose releases the components container before handing off to the base form. Two public
' events let a hosting control react when the selected unit account changes or a unit is
' double-clicked.
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.Common_Functions
Imports APClasses
Imports BelteLin
Imports CaliberPrinting
Imports CaliberPrinting.APCostItems
Imports System.IO.Path
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports AP
Imports APVBListingCostCodes
Imports APClasses.FieldCodesAP
Imports Validation
Imports Reports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRentalOwnerAccounts
    Inherits Common_Objects.ToolboxBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Grid columns are declared WithEvents, so handlers elsewhere in the partial class can attach
    ''' to them with Handles clauses.
    ''' </summary>
    Friend WithEvents colPrimary As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAltStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgRentalAccounts As ControlsLib.DJDataGridView
    Friend WithEvents colUnit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents StandaloneBarDockControl2 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' Each BarButtonItem is declared WithEvents so its click can be handled through a Handles
    ''' clause rather than manual AddHandler wiring.
    ''' </summary>
    Friend WithEvents bbiViewRentalAccount As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPriorOwners As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOwnerContactReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiChangeOfOwner As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiStatusLetter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSendLetter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrint As DevExpress.XtraBars.BarButtonItem

    ' Global Declarations
    Private bReadOnly As Boolean = False

#Region "Properties"
    ''' <summary>
    ''' Raised when the selected unit account changes; ucRentalGrp handles it.
    ''' </summary>
    Public Event SelectedUnitAccountChanged As SelectedUnitAccountChangedEventHandler

    Private bLoading As Boolean = False
    Private bDoubleClicking As Boolean = False

#End Region

#Region "Form Control"

    Private pe As CaliberPrinting.PrintEngine
    Private TemplateID As Integer = 0
    ''' <summary>
    ''' ClosingDate is fixed to Today when the form instance is created, so it keeps the
    ''' construction date even if the form stays open past midnight.
    ''' </summary>
    Private ClosingDate As Date = Today
    Private arFieldCodeValues As System.Collections.ArrayList
    Private EDError As String

    ''' <summary>
    ''' A new Settings object is created for each form instance when field initializers run, before
    ''' the constructor body calls InitializeComponent.
    ''' </summary>
    Private fSettings As New Settings

#End Region

    Public Event UnitDoubleClicked As UnitDoubleClickedEventHandler

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents fields above are no longer Nothing when
    ''' handlers or callers use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs even if disposing the container throws.
        Try
            ' components can be Nothing when no component was registered with it; when disposing
            ' is False only the base class is called.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
