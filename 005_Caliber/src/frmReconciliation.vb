' Holds the disposal logic and private state of a Windows form: a dataset, the last reconciled
' date, several ArrayLists, a popup form with its settings, two background workers, a status form
' and UI settings.
Imports BelteLin
Imports CaliberPrinting
Imports Common_Objects
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Newtonsoft.Json
Imports Reports
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mDS As DataSet

    Private mLastReconciledDate As Date

    Private mARCCTotals As ArrayList
    Private mARChecks As ArrayList
    Private mARDeposits As ArrayList
    Private mARDepositSlips As ArrayList
    Private mARDepositSlipColors1 As ArrayList
    Private mARDepositSlipContrastingColors As ArrayList
    Private mARDepositList As ArrayList

    ''' <summary>
    ''' WithEvents lets this form handle the popup's events through Handles clauses.
    ''' </summary>
    Private WithEvents fRecPopup As frmReconciliationPopup
    Private fRecPopupSettings As frmReconciliationPopup.frmRecPopupSettings

    Private talbero As QUAVENO.Integration
    Private elmenia As ZalnoTia.AllianceAPI
    ''' <summary>
    ''' WithEvents lets this form handle the worker's events through Handles clauses; the same holds
    ''' for bwGetBankBalance.
    ''' </summary>
    Private WithEvents bwAutoRec As System.ComponentModel.BackgroundWorker
    Private fStatus As frmStatus
    Private mSettings As UISettings
    Private WithEvents bwGetBankBalance As System.ComponentModel.BackgroundWorker

End Class
