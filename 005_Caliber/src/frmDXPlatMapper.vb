' Declares the designer-managed half of a DevExpress form: its disposal logic, WithEvents control
' fields for a scrollable picture area, a context menu and file dialogs, plus private fields
' holding two bitmaps, the current and original mapped areas, a mouse corner, a start point and a
' rectangle.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose; the finalizer path passes False
        ' and leaves managed objects alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own resources are released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach to these controls' events.
    ''' </summary>
    Friend WithEvents pbMain As PictureBox
    Friend WithEvents pnlMain As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents cmnuStartMapping As ToolStripMenuItem
    Friend WithEvents cmnuEndMapping As ToolStripMenuItem
    Friend WithEvents UndoLastPointToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents cmnuEdit As ToolStripMenuItem
    Friend WithEvents UnlinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmnuDelete As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    Friend WithEvents DoubleclickModeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ofd1 As OpenFileDialog
    Friend WithEvents sfd1 As SaveFileDialog

    Private mPlatImage As Bitmap
    Private mBaseImage As Bitmap
    Private curObject As Object
    Private curMappedArea As Common_Objects.MappedArea
    Private origMapping As Common_Objects.MappedArea

    Private mMouseCorner As MouseCorners

    Private mStartPoint As Point

    Private mSetRec As Rectangle  'keeps track of the rectangle coordinates

End Class
