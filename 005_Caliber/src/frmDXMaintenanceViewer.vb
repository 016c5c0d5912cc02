Imports Common_Objects
Imports ControlsLib
Imports Abstracts
Imports AlmeVo
Imports DevExpress.XtraGrid.Columns
Imports VBReporting
Imports System.Reflection
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports CaliberPrinting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no container-hosted components, so this
        ' check avoids a null dereference. disposing is False on the finalizer path, where other
        ' managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is set, so the base control always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsbRunBulkPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbMain2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents gcMain As ControlsLib.BMDataGridView
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pd As System.Windows.Forms.PrintDialog
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseSelectedProblemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WhyIsThisItemRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SortByNameToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents btnMaintenanceSuiteManager As DevExpress.XtraBars.BarButtonItem

    'ADD_MODULE Add code to support a new "module" (a.k.a. Work Type, such as Insurance or HOA)
    'CUSTOM Code that is coded to the name of a Client. Instead of coding to the client, consider using a "Setting"
    '       and create a virtual setting by modifying the GetSetting and GetBooleanSetting routines in QUAVENO.CSetting.
    '       Search for that constant for the Client ID. Add that as a special virtual setting in those functions.

    Friend vs As ViewerSettings

    Private dTable As DataTable

    Private masterDocumentPath As String
    Private lblSet As LabelSetting

End Class
