' Part of a DevExpress form class that holds designer-managed members, popup bar buttons, a data
' set, an invoice-entry reference and a child account form, and releases the designer component
' container when the form is disposed.
#Region "Option Statements"

Option Strict Off

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is only released on explicit disposal, not when called from
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so base cleanup still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents popEditCentral As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditVendorClient As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popViewPriorTransfer As DevExpress.XtraBars.BarButtonItem

#Region "Declarations"

    Private mDS As System.Data.DataSet

#End Region

#Region "Properties"

    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

#End Region

#Region "Events"
#End Region


#Region "Child Forms"

    Public fAcct As frmCDAccount

#End Region


End Class
