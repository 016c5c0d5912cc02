' Declares the designer-managed controls of a DevExpress XtraForm (a grid with checkbox and text
' columns, check boxes, picture boxes and a checked list box) and three private fields holding a
' delinquency stage object, a DataSet and a flag, and releases the component container on
' disposal.
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports SharedObjects

Imports ISO = AlmeVo.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConfigDelinquencyStageOverride
    Inherits XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and
    ''' reassigning a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbHelpDuplicate As System.Windows.Forms.PictureBox
    Friend WithEvents chkDoNotSendViolation As ControlsLib.TGCheckBox
    Friend WithEvents dgFees As ControlsLib.DJWindowsDataGridView
    Friend WithEvents chkNoAdvanceIfNextDuesAmount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRepeatIfNextDuesAmount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdvanceIfNextDuesAmount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pbNextDues As PictureBox
    Friend WithEvents clbMailingTypes As DevExpress.XtraEditors.CheckedListBoxControl

    Private mDelS As Common_Objects.DelinquencyStage
    Private mClientDS As DataSet
    Private mUseiColligo As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base XtraForm disposal run even if disposing the container throws.
        Try
            ' On the finalizer path (disposing False) managed components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
