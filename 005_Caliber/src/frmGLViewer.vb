Imports Common_Objects
Imports System.ComponentModel
Imports CommonClasses

''' <summary>
''' This form enables the user to view the GL
''' either by account or by Client
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs if disposing the
        ' component container throws.
        Try
            ' components stays Nothing when the designer created no components. When disposing is
            ' False, Dispose was called from the finalizer, so other managed objects must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This always runs, whichever way the Try block ends, so the base form always gets its
            ' own cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mCurAccount As Account
    Private mCurClient As Client
    Private mSettings As GLViewerSettings
    Private mLoc As System.Drawing.Point
    Private mSz As System.Drawing.Size

    ''' <summary>
    ''' This field is not WithEvents, so Handles clauses cannot bind to it. Any events from it would
    ''' need AddHandler.
    ''' </summary>
    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

End Class
