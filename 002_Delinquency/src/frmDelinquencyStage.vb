' Holds the designer-side declarations for a DevExpress XtraForm that edits a DelinquencyStage. It
' declares editor controls, a four-page tab control, help picture boxes, grid columns, a fee grid
' and a checked list of mailing types. Dispose frees the designer component container and then
' hands off to the base form. A private region keeps form-level state: the stage object, a loading
' flag, a client DataSet, a Boolean switch and a process name.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDelinquencyStage
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The ControlsLib DecimalTextBox fields for the repeat, advance and no-action amounts are
    ''' declared WithEvents, so handlers can attach to them through Handles clauses.
    ''' </summary>
    Friend WithEvents txtRepeatAmount As ControlsLib.DecimalTextBox
    Friend WithEvents chkNoActionIf As ControlsLib.TGCheckBox
    Friend WithEvents txtAdvanceAmount As ControlsLib.DecimalTextBox
    Friend WithEvents txtNoActionAmount As ControlsLib.DecimalTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbCalculationTypes As ControlsLib.BMComboBox
    Friend WithEvents btnClientOverrides As ControlsLib.DJButton
    ''' <summary>
    ''' The four XtraTabPage fields after the tab control are named for the actions, follow-on
    ''' actions, options and statement note pages.
    ''' </summary>
    Friend WithEvents TabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpActions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpFollowOnActions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpOptions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpStatementNote As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These column fields are declared separately from any grid, so code can reach each column by
    ''' its field name instead of looking it up by index or string.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOptional As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbHelpDuplicate As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkDoNotSendViolation As ControlsLib.TGCheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents dgFees As ControlsLib.DJWindowsDataGridView
    ''' <summary>
    ''' These checkboxes are DevExpress CheckEdit controls, while chkNoActionIf and
    ''' chkDoNotSendViolation use the ControlsLib TGCheckBox type.
    ''' </summary>
    Friend WithEvents chkNoAdvanceIfNextDuesAmount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRepeatIfNextDuesAmount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdvanceIfNextDuesAmount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pbNextDues As System.Windows.Forms.PictureBox
    Friend WithEvents clbMailingTypes As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents pbActionsHelp As System.Windows.Forms.PictureBox
    Friend WithEvents pbFollowOnHelp As System.Windows.Forms.PictureBox
    Friend WithEvents pbOptionsHelp As System.Windows.Forms.PictureBox
    Friend WithEvents pbStmntNoteHelp As System.Windows.Forms.PictureBox

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' When disposing is False, managed objects are left untouched and only the base
            ' cleanup runs.
            If disposing Then
                ' The container may never have been created, so it is checked for Nothing before
                ' disposal.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region "Private Variables"

    Private mDS As Common_Objects.DelinquencyStage
    ''' <summary>
    ''' Starts as False until code assigns it.
    ''' </summary>
    Private bIsLoading As Boolean
    ''' <summary>
    ''' Stays Nothing until a DataSet is assigned.
    ''' </summary>
    Private mClientDS As DataSet
    Private mUseiColligo As Boolean
    Private mProcessName As String

#End Region

End Class
