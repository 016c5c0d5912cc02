' Designer-side declarations for a unit list form built on ToolboxBase: grid columns, context-menu
' items, a DevExpress bar with its buttons and dock controls, the events the form exposes and a
' few private fields. Dispose frees the designer component container first, then hands off to the
' base class.
Imports DevExpress.XtraBars
Imports AlmeVo
Imports AlmeVo.Enums
Imports DataCore.Units.Sorter
Imports DataCore.Units.DataClasses
Imports DataCore.Users.DataClasses
Imports Common_Objects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is released only on explicit disposal, and only when the designer
            ' created it, so a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so ToolboxBase releases its own resources after the form's components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these fields with Handles clauses, and assigning a new
    ''' instance to a field moves those bindings from the old object to the new one.
    ''' </summary>
    Friend WithEvents OpenViolationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents colLotNumber As DataGridViewTextBoxColumn
    Friend WithEvents colAddress As DataGridViewTextBoxColumn
    Friend WithEvents colUnitNumber As DataGridViewTextBoxColumn
    Friend WithEvents colBlock As DataGridViewTextBoxColumn
    Friend WithEvents colFilingNumber As DataGridViewTextBoxColumn
    Friend WithEvents LinkToToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GoogleMapsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MapQuestToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZillowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RentalSeparator As ToolStripSeparator
    Friend WithEvents NewRentalApplicantToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsiDriveOrder As ToolStripMenuItem
    Friend WithEvents ViewViolationHistoryToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The BarManager owns Bar1 and its bar buttons; the dock controls are the areas where its bars
    ''' can be placed.
    ''' </summary>
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiMode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDataManagementMode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiConfigure As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiToggle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

#Region "Enums"
#End Region
#Region "Elements"
#End Region
#Region "Variables"
#End Region
#Region "Properties"
    ''' <summary>
    ''' Starts at the enum's default zero value until some code assigns it.
    ''' </summary>
    Dim mMode As PlatMapModes
#End Region
#Region "FormControls"
#End Region


#Region "Events"
    ''' <summary>
    ''' Each event uses a named delegate type, so any handler must match that delegate's signature.
    ''' </summary>
    Public Event UnitSelected As UnitSelectedEventHandler
    Public Event UnitDoubleClicked As UnitDoubleClickedEventHandler
    Public Event ToggleStateChanged As ToggleStateChangedEventHandler
    ''' <summary>Raised when a select set of units and blocks have been imported</summary>
    Public Event UnitsImported As UnitsImportedEventHandler
    Public Event ToggleModeChanged As ToggleModeChangedEventHandler
#End Region

#Region "Public Constants"
#End Region

#Region "private constants"
    ''' <summary>
    ''' Despite the region name these are mutable fields: the colors start as Color.Empty and the
    ''' ArrayList as Nothing, so each must be assigned before it is read.
    ''' </summary>
    Private mSubGroupBC As System.Drawing.Color
    Private mSubGroupBCAlt As System.Drawing.Color
    Private mARSG As ArrayList
#End Region

#Region "DontFliffFilter"
#End Region

#Region "ColumnMRU"
#End Region
End Class
