' Holds the designer-managed half of a DevExpress XtraForm that carries a grid-style layout of
' check-box, drop-down and text columns, buttons, picture boxes, check boxes and a context menu
' with two item-removal entries. Its Dispose override releases the designer's component container
' before the base form, and the class also keeps a few private fields for the current record and
' client IDs, a saved size and location, and a status form reference. The other partial half of
' the class shares these fields.
Imports CommonObjects
Imports CaliberData
Imports CaliberObjects
Imports ControlsLib
Imports EO.Pdf
Imports System.Windows
Imports System.Security

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True; a finalizer-path call
            ' (False) must not touch them, and components stays Nothing when the designer added
            ' none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from code in the same assembly, and WithEvents lets
    ''' methods of this class attach to its events with Handles clauses.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pbConfigure As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents chkShowGridlines As ControlsLib.TGCheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveCheckedItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveAllItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTotals As System.Windows.Forms.Panel
    Friend WithEvents pbPrint As System.Windows.Forms.PictureBox
    Friend WithEvents pbSort As System.Windows.Forms.PictureBox
    Friend WithEvents chkAutoApply As ControlsLib.TGCheckBox
    ''' <summary>
    ''' Check-box columns show a tick per row, combo-box columns show a drop-down whose item list
    ''' must be filled before a cell value can be picked, and text-box columns take free typed text.
    ''' </summary>
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colClientName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colClientCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colGroup As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colGroupCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colAccount As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colOwner As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colAddress As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colUnitNumber As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colTransAccount As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colPostingCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colCostCenter As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRefNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colACH As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAddToDeposit As System.Windows.Forms.DataGridViewCheckBoxColumn

    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, and an Integer field starts at 0 until it is
    ''' assigned.
    ''' </summary>
    Dim ignoreClose As Integer
    ''' <summary>
    ''' Declared without WithEvents, so its events cannot use Handles and must be wired with
    ''' AddHandler.
    ''' </summary>
    Private dp As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Both IDs read 0 until the code sets them.
    ''' </summary>
    Dim mCurBillingRecordID As Integer
    Dim mCurClientID As Integer


    ''' <summary>
    ''' Size and Point are value types, so these start as 0 by 0 and (0, 0) rather than Nothing.
    ''' </summary>
    Dim mInputSize As System.Drawing.Size
    Dim mInputLoc As System.Drawing.Point

    ''' <summary>
    ''' Holds Nothing until a status form instance is assigned.
    ''' </summary>
    Dim fStat As Common_Objects.frmStatus

End Class
