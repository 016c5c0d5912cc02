' Designer half of the form that holds its component container and three event-bound control
' fields, and releases the container when the form is disposed.
Option Explicit On

Imports CDAcha
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents chkClntUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkClntCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents DjButton1 As ControlsLib.DJButton

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit dispose, not during finalization, and only
            ' if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base dispose still runs even if freeing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
