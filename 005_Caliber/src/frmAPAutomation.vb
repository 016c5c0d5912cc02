' Designer half of a DevExpress XtraForm: it disposes the form's component container and declares
' the date-filter, navigation, print and image-list controls, along with plain fields for a status
' lookup, a logger and two context menus.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ZalnoTia
Imports APClasses
Imports Caliber.APProcessing
Imports Caliber.APProcessing.APPaymentBatch_Veltalix
Imports CaliberData
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraNavBar
Imports Newtonsoft.Json
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed components are left
        ' alone; components stays Nothing if the designer never created it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    Friend WithEvents dateFilterFrom_DateEdit_Avid As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dateFilterTo_LabelControl_Avid As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dateFilterTo_DateEdit_Avid As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dateFilter_Button_Avid As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents navViewPaymentsMenuItem_NavBarGroup_Avid As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents navViewBatchesMenuItem_NavBarGroup_Avid As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageList1 As ImageList

    ''' <summary>
    ''' Keys are strings mapped to StatusInfo, so a repeated key replaces the earlier entry when set
    ''' by index.
    ''' </summary>
    Dim currentViewStatusInfo As Dictionary(Of String, StatusInfo)
    Private _logger As ILogger
    ''' <summary>
    ''' Because these menus are not WithEvents, Handles clauses cannot target them, and their
    ''' handlers must be attached with AddHandler.
    ''' </summary>
    Private contextMenuStrip_Veltalix As ContextMenuStrip
    Private contextMenuStrip_Avid As ContextMenuStrip

End Class
