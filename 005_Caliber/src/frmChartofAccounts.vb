' Declares the designer-managed half of a toolbox form: a data grid with its grid view, many
' DevExpress bar dock controls, three tool-strip menu items, and private fields holding a client,
' settings, data sets and integration objects. Dispose releases the designer's component container
' and then always hands off to the base form's Dispose. Because the controls are declared
' WithEvents, any method of this partial class can attach to their events with a Handles clause.
Imports System.Data.SqlClient
Imports Common_Objects
Imports CaliberData
Imports ControlsLib
Imports System.ComponentModel
Imports SELNEBEX.Common
Imports Integrations.Controllers
Imports Integrations.Types
Imports Integrations.Types.BankingIntegration
Imports Caliber.BankingIntegration.Models
Imports Caliber.Base
Imports Caliber.Base.Types
Imports System.Collections.Concurrent

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase
    ''' <summary>
    ''' Designer-owned container for non-visual components; Dispose checks it for Nothing first, so
    ''' a form whose container was never created still disposes without a NullReferenceException.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private WithEvents dgMain As ControlsLib.BMDataGridView

    'A form overrides the dispose method for its own cleanup.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the components throws, so
        ' the base form's own cleanup is never skipped.
        Try
            ' Managed components are released only when disposing is True; on the finalizer path
            ' (disposing False) other managed objects may already be finalized and must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' These dock controls are the four edges where DevExpress bars attach to the form; the
    ''' numbered ones below are further dock controls of the same type.
    ''' </summary>
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
    Private WithEvents gvCOA As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarDockControl18 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl17 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl19 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl20 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl21 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl23 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl26 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl25 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl27 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl28 As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' The three ToolStripMenuItem fields are Friend, unlike the Private grid, so other code in the
    ''' same assembly can reach them directly.
    ''' </summary>
    Friend WithEvents tsbRequestTALBEROAccount As ToolStripMenuItem
    Friend WithEvents BarDockControl30 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl29 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl31 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl32 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsbCheckAccountStatus As ToolStripMenuItem
    Friend WithEvents BarDockControl34 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl33 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl35 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl36 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents toolstripMenuItemOpenBankAcount As ToolStripMenuItem
    Friend WithEvents BarDockControl38 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl37 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl39 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl40 As DevExpress.XtraBars.BarDockControl

    ''' <summary>
    ''' Per-instance state starts here; being Private, these fields are shared by every file of this
    ''' partial class but hidden from code outside it.
    ''' </summary>
    Private mCurrClient As Common_Objects.Client
    Private bIsMaster As Boolean
    Private mSettings As COAToolboxSettings
    Private dsA As System.Data.DataSet
    Private talbero As QUAVENO.Integration
    Private elmenia As ZalnoTia.AllianceAPI
    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry
    Private mCOASource As System.Data.DataSet
    ''' <summary>
    ''' As a nullable Boolean, Nothing is a third state distinct from False. A test such as "If
    ''' mDalviTecFlag Then" treats Nothing the same as False, so the HasValue check is needed
    ''' wherever "not yet set" must be told apart from "False".
    ''' </summary>
    Private mDalviTecFlag As Boolean?

End Class
