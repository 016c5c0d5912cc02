' Declares a DevExpress viewer form's disposal logic, its toolbar button and image collection
' fields, a note array, and two public events for subscribers.
Imports CaliberData.BLL

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form dispose even if releasing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and only
            ' once the container has been created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind these bar items' click events.
    ''' </summary>
    Friend WithEvents tsOptionsZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsFirstPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsPreviousPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsNextPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsLastPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsDeselectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsOptionsSelectCurrentPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection

#Region " Member Variables "
    ''' <summary>
    ''' An array of ArrayList, Nothing until it is dimensioned.
    ''' </summary>
    Private arNote() As ArrayList
#End Region
#Region " TIFF Viewer Form Events "
    ''' <summary>
    ''' Listeners subscribe through AddHandler or Handles, using the signatures of the named
    ''' delegate types.
    ''' </summary>
    Public Event AttachedInvoice As AttachedInvoiceEventHandler
    Public Event ClosedTiffViewer As ClosedTiffViewerEventHandler
#End Region

End Class
