' Designer-managed half of a DevExpress XtraForm for editing a report definition: it declares the
' form's editors, labels, buttons, radio buttons, option check boxes, panels and grid columns,
' plus two private fields for the definition and a column list. Dispose releases the designer's
' component container and then lets the base form finish tearing down the window and its child
' controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReportDefinition
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the container throws,
        ' so the form's own handle and controls are always released.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True);
            ' on the finalizer path they may already be gone, and the Nothing check covers a form
            ' whose designer never created the container.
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
    ''' WithEvents lets any method of this class bind to these controls' events through a Handles
    ''' clause, and the binding follows whatever control is later assigned to the field.
    ''' </summary>
    Friend WithEvents cmbBaseType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtReportName As ControlsLib.DJTextBox
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSortOrder As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' rdoAsc and rdoDesc act as one choice only while they share a parent container, because
    ''' WinForms radio buttons exclude each other per parent.
    ''' </summary>
    Friend WithEvents rdoAsc As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDesc As System.Windows.Forms.RadioButton
    Friend WithEvents llEdit As ControlsLib.DJLinkLabel
    ''' <summary>
    ''' These four grid column fields are typed, so a check box column yields Boolean-style cell
    ''' values while the text box columns hold plain text.
    ''' </summary>
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnReportOptions As ControlsLib.DJButton
    Friend WithEvents pnlStandardOptions As System.Windows.Forms.Panel
    Friend WithEvents chkPriorOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkCurrentOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkHideZeroBal As ControlsLib.TGCheckBox
    Friend WithEvents chkShowPostingCodeSummary As ControlsLib.TGCheckBox
    Friend WithEvents chkSplitOutREAccount As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeRenters1 As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeTAccts As ControlsLib.TGCheckBox
    Friend WithEvents llAddBlank As ControlsLib.DJLinkLabel
    Friend WithEvents pnlBalSheetColumns As System.Windows.Forms.Panel
    Friend WithEvents rdo3Column As System.Windows.Forms.RadioButton
    Friend WithEvents rdo2Column As System.Windows.Forms.RadioButton
    Friend WithEvents rdo1Column As System.Windows.Forms.RadioButton
    Friend WithEvents txtRELabel As ControlsLib.DJTextBox
    Friend WithEvents lblRELabel As System.Windows.Forms.Label
    Friend WithEvents chkSplitRE As ControlsLib.TGCheckBox
    Friend WithEvents txtNetIncomeLabel As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeOtherContactTypes As ControlsLib.TGCheckBox
    Friend WithEvents pnlPriorOwner As System.Windows.Forms.Panel
    Friend WithEvents cmbPriorOwner As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeVacant As ControlsLib.TGCheckBox
    Friend WithEvents pnlGroupBy As System.Windows.Forms.Panel
    Friend WithEvents rdoPayee As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAccount As System.Windows.Forms.RadioButton
    Friend WithEvents lblGroupBy As System.Windows.Forms.Label
    Friend WithEvents chkHomeownerOverride As ControlsLib.TGCheckBox
    ''' <summary>
    ''' This second set of grid columns is declared separately from colCheck, Column2,
    ''' colDisplayName and Column3, so code must reference the exact field it means.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

    ''' <summary>
    ''' mURD keeps one UserReportDefinition per form instance, so every handler on this form reads
    ''' and writes the same object.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' The ArrayList holds items as Object, so each element read back must be cast to its real
    ''' type, and a wrong cast fails only at run time.
    ''' </summary>
    Private mARCols As System.Collections.ArrayList
End Class
