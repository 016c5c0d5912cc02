' Declares designer-managed controls of a DevExpress form (three check boxes and a button) and
' releases its components container before the base form disposes itself.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkClntUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkClntCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents DjButton1 As ControlsLib.DJButton

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True and the container exists, so
            ' nothing is released when disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
