' Declares the child controls and private state of a DevExpress user control holding a grid, bar
' menu items with bulk print options, and a help picture box; Dispose frees the component
' container before the base class cleans up.
Imports Common_Objects
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CaliberData
Imports CaliberPrinting
Imports FormOps
Imports AlmeVo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraSpellChecker
Imports ControlsLib
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the managed components are left alone, and the Nothing check
        ' skips a container that was never assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base control always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents gcMain As ControlsLib.BMDataGridView
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SortByNameToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbiBulkPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRunBulkPrint As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' As a BarCheckItem it keeps a checked state, unlike the plain button items.
    ''' </summary>
    Friend WithEvents bbiBulkPrintMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents mniDetailFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pbArcViewerHelp As System.Windows.Forms.PictureBox
    Friend WithEvents BtnArchitecturalSuiteManager As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Friend rather than Private, so other code in the same assembly can read or replace these
    ''' settings.
    ''' </summary>
    Friend vs As ViewerSettings
    Private dTable As DataTable
    Private masterDocument As String
    Private masterDocumentPath As String
    Private lblSet As LabelSetting
    Private mAP As ArchitecturalProcessing
    ''' <summary>
    ''' Nullable, so Nothing means no value, distinct from zero; Dim at class level is Private.
    ''' </summary>
    Dim _Days As Integer?
    ''' <summary>
    ''' With no initializer, the list stays Nothing until assigned.
    ''' </summary>
    Private mARFAList As List(Of frmArchitectural)
End Class
