' Holds a DevExpress form's component teardown, two toolbar buttons and the four bar dock areas,
' plus fields for a delinquency, unit, account ID, primary contact, group, client, pending
' delinquency action, next action date, print engine and Serilog logger.
Imports Common_Objects
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and the container may be
            ' Nothing, so it is checked first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is disposed even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these items through Handles clauses.
    ''' </summary>
    Friend WithEvents tsbViewNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    Private mCurDelinquency As Delinquency.Delinquency
    Private curUnit As Unit
    Private mCurUnitAccountID As Integer
    Private mCurUnitAccountPrimaryContact As UnitAccountContact
    Private curGroup As Group
    Private curClient As Client
    Private PendingDelinquencyAction As DelinquencyAction
    Private NextActionDate As Date
    Private pe As CaliberPrinting.PrintEngine
    Private _logger As ILogger
End Class
