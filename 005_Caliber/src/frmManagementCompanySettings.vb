' Declares control fields for a DevExpress settings form as one part of a partial class, so that
' other parts of the class can reach each control by name. Being WithEvents, these fields can have
' their events handled through Handles clauses. Every field holds Nothing until something assigns
' it a control.
Imports DevExpress.XtraEditors.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each field visible anywhere in the assembly. WithEvents lets any method of the
    ''' class attach to the field's events with a Handles clause, and assigning a new control to the
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents cmHeaderLoad As ToolStripMenuItem
    Friend WithEvents cmHeaderRemove As ToolStripMenuItem
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBeneficialOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBeneficialOwnerName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLanguageSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkLstLanguages As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnClear As ControlsLib.DJButton
    Friend WithEvents tpCompliance As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkEnableSendLetterOnClose As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeInvoiceAmount As ControlsLib.TGCheckBox
    Friend WithEvents chkSendStatementsAllPrimary As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeQRCodeStatements As ControlsLib.TGCheckBox
    Friend WithEvents chkEnableAvidPayAutomation As ControlsLib.TGCheckBox
    ''' <summary>
    ''' Post to GL, manager approval and AP approval each get the same three controls: a label, a
    ''' checkbox and a combo box.
    ''' </summary>
    Friend WithEvents lblPostToGL As Label
    Friend WithEvents chkEnablePostToGL As ControlsLib.TGCheckBox
    Friend WithEvents cboPostToGLDate As ControlsLib.BMComboBox
    Friend WithEvents cboManagerApprovalDate As ControlsLib.BMComboBox
    Friend WithEvents chkEnableManagerApproval As ControlsLib.TGCheckBox
    Friend WithEvents lblManagerApproval As Label
    Friend WithEvents cboAPApprovalDate As ControlsLib.BMComboBox
    Friend WithEvents chkEnableAPApproval As ControlsLib.TGCheckBox
    Friend WithEvents lblAPApproval As Label

    ''' <summary>
    ''' The Imports of DevExpress.XtraEditors.Controls at the top of this file is what lets
    ''' CheckedListBoxItemCollection resolve here; dropping that Imports breaks this declaration.
    ''' The field holds Nothing until some code assigns it.
    ''' </summary>
    Private lstLanguages As CheckedListBoxItemCollection
End Class
