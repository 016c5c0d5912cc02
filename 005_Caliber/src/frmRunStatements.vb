' Declares the controls and dialogs of this DevExpress XtraForm, plus fields holding tree-list
' nodes, a data set and a status form, and releases the designer component container when the form
' is disposed.
Imports System.ComponentModel
Imports APClasses
Imports AutoUpdaterDotNET
Imports CaliberData
Imports Caliber_Objects
Imports Caliber.Base
Imports Common_Objects
Imports CommonClasses
Imports DataCore.Enums
Imports DataCore.Models.ViewModels
Imports DataImport
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports EmailLibrary
Imports AlmeVo.Enums
Imports AlmeVo.Utilities
Imports Newtonsoft.Json
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, and only when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs last, so the base form frees its own resources after the contained
            ' components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events, and assigning a
    ''' new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pd As System.Windows.Forms.PrintDialog
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rdoPDF As ControlsLib.BMRadioButton
    Friend WithEvents rdoOutput As ControlsLib.BMRadioButton
    Friend WithEvents fb As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents rdoAutomatedOutput As ControlsLib.BMRadioButton
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox


    Friend WithEvents cmbIncludeOwners As ControlsLib.BMComboBox

#Region " Windows Form Designer generated code "

    Private mHomeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Public curNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private mDS As System.Data.DataSet
    Private fStat As Common_Objects.frmStatus

#End Region

End Class
