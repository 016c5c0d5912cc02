' Partial declaration of a DevExpress form that holds context-menu items, a split container, a
' checkbox and three ArrayList fields. Its Dispose override releases the designer's component
' container before handing off to the base form's disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmManageReportGroups
    Inherits DevExpress.XtraEditors.XtraForm

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmSelectedResetDisplayName As ToolStripMenuItem
    Friend WithEvents cmSelectedRemoveReport As ToolStripMenuItem
    Friend WithEvents cmAll As ContextMenuStrip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents cmAllAddReport As ToolStripMenuItem
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents chkOverwriteReport As ControlsLib.TGCheckBox

    Private mARDeleted As ArrayList
    Private mARRemoved As ArrayList
    Private mARReports As ArrayList

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose (disposing is True) and only
            ' when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so base disposal still runs if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
