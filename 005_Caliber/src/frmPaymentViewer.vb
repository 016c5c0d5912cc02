' Designer half of a DevExpress form declaring its grid, refresh button and menu item, printing
' streams and a payments DataSet, and releasing designer components on disposal.
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPaymentViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ViewClearedCheckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents btnRefresh As ControlsLib.DJButton

    Private pd As Printing.PrintDocument
    Private ps As MemoryStream
    Private sw As StreamWriter
    Private streamToPrint As StreamReader

    ''' <summary>
    ''' Declared with Dim at class level, so it is Private to the form.
    ''' </summary>
    Dim mDtPayments As DataSet

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are touched only on explicit disposal, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if component disposal throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
