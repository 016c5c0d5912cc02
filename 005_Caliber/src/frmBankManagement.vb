' Designer-generated half of a DevExpress XtraForm. It declares the form's controls, bar manager
' and buttons as WithEvents fields, so event handlers can bind to them with Handles clauses, and
' it disposes the designer's component container when the form is released. Alongside the controls
' it holds plain form state: select-mode and loading flags, the selected grid row, the current
' bank, a background worker, a status form and an integration object. Each of these starts as
' False or Nothing until it is assigned.
Imports System.ComponentModel
Imports APVBCheckPrinting
Imports APVBCentralDispersing
Imports ControlsLib
Imports ControlsLib.DataGridViewToCSVExport
Imports DevExpress.XtraEditors
Imports BelteLin
Imports AP.frmCABManagement
Imports AP.frmUnionManagement
Imports Integrations.PositivePayBank
Imports QUAVENO
Imports Integrations.APIProcessing.AllianceAPI.FileProcessing
Imports Integrations.APIProcessing.AllianceAPI.Classes.DTOs
Imports AP.Base
Imports DevExpress.XtraBars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's disposal still runs if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True) and only
            ' if the designer created the container; on the finalizer path, other managed objects
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label32 As Label
    Friend WithEvents cmbBankingFormats As BMComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents btnNOnStandardACH As ControlsLib.DJButton
    Friend WithEvents pnlCAB As Panel
    Friend WithEvents btnCabSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlUnion As Panel
    Friend WithEvents btnUnion As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGenerateAccountIDReport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlAdvancedPartner As Panel
    Friend WithEvents btnAdvancedPartnerSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblIntegrationPartnerName As Label
    Friend WithEvents chkUseNachaWebHeader As TGCheckBox
    Friend WithEvents pbNachaWebHeader As PictureBox
    Friend WithEvents pnlTruist As Panel
    Friend WithEvents btnTruist As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkCheckAltIntegration As TGCheckBox

    Const TASK_AGENT_ID As Int32 = 3

    ''' <summary>
    ''' A class-level Dim declares Private fields, so these two flags start as False.
    ''' </summary>
    Dim mSelectMode As Boolean
    Dim bIsLoading As Boolean
    Dim mSelRow As System.Windows.Forms.DataGridViewRow

    Dim mCurBank As Common_Objects.Bank

    ''' <summary>
    ''' Because the field is declared WithEvents, assigning a new worker rebinds any Handles-based
    ''' handlers to it; the field is Nothing until a worker is created.
    ''' </summary>
    Dim WithEvents bwLoadData As System.ComponentModel.BackgroundWorker

    Dim WithEvents fStatus As Common_Objects.frmStatus

    Dim WithEvents talbero As QUAVENO.Integration

End Class
