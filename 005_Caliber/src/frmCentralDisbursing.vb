' Designer half of a DevExpress form that holds the designer's component container, three popup
' bar buttons wired through WithEvents, and a form-level DataSet, disposing the container's
' components before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally ensures the base form is disposed even if component disposal throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents popEditCentral As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditVendorClient As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popViewPriorTransfer As DevExpress.XtraBars.BarButtonItem

#Region " Member Variables "

    ''' <summary>
    ''' Dim at class level is Private, so only this form reaches the DataSet.
    ''' </summary>
    Dim mDS As DataSet

#End Region

End Class
