' Designer half of a partial DevExpress user control that holds the control's component container,
' its help toolbar items and picture box, and public data fields other code can set. Disposal
' releases the designer-owned components before the base control's own cleanup.
#Region "Imports"

Imports Caliber.Lp


Imports System.ComponentModel
Imports Common_Objects
Imports DevExpress.Data
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports System.Runtime.InteropServices
Imports BusinessLayer = APClasses
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents bbiDelViewerHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pbDelViewerHelp As System.Windows.Forms.PictureBox

    Private ignoreClose As Integer
    Public LDT As CaliberData.Data
    Public mDS As DataSet
    Public vs As Common_Objects.ViewerSettings
    Private arBWProcesses As ArrayList

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base control is still disposed if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
