' Holds the designer-side declarations of a vendor credit entry form. These cover client, vendor
' and code pickers, entry and posting date pickers, a reference box, and a line-item grid with
' description, expense GL account, cost center, extended price and 1099 columns. It also declares
' payee radio buttons for vendor, employee and other payee. Alongside the controls it keeps
' per-form state for the current client, payee type, credit memo and accounting basis. Its Dispose
' override releases the component container and then the base form, wrapping that work in entry,
' fault and timing logs.
Imports System.Data.SqlClient
Imports AlmeVo.frmMain
Imports AlmeVo.General
Imports AlmeVo.DateTimeBox
Imports APClasses.FilterFunctions
Imports APClasses.frmMain
Imports APClasses.Reports
Imports SharedObjects.GlobalErrorHandler
Imports Common_Objects.RowColFind.ClassificationControl
Imports SharedObjects.General
Imports ControlsLib
Imports System.ComponentModel
Imports APClasses
Imports Caliber.AP.BLL
Imports System.Collections.Generic
Imports System.Reflection
Imports Serilog
Imports LoggingService


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Records entry under the same category name that the timing log in the outer Finally
        ' uses, passing the disposing flag as the call's argument.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New_Invoice_Entry", New Object() {disposing})
        Dim sw As Stopwatch = Stopwatch.StartNew
        ' The outer Try only adds logging: a failure from either disposal step is logged as a
        ' fault and rethrown, and its Finally stops the stopwatch and writes the elapsed
        ' milliseconds whether or not an exception occurred.
        Try
            Try
                ' Components are released only on explicit disposal, when disposing is True; when
                ' disposing is False, the component container is left alone.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' The inner Finally makes the base form dispose even when releasing the components
                ' throws.
                MyBase.Dispose(disposing)
            End Try
            ' Exit Sub still passes through the outer Finally, so the timing line is written on
            ' the normal path as well.
            Exit Sub
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the same exception with its original stack trace after the
            ' fault is logged.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New_Invoice_Entry")
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboClients As SharedObjects.kwCombobox
    Friend WithEvents cboVendors As SharedObjects.kwCombobox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpEntryDate As ControlsLib.BMDatePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRefNumber As ControlsLib.DJTextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents cboCodes As SharedObjects.kwCombobox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents dgMain As Common_Objects.kwDataGridView
    Friend WithEvents pbClient As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCode As System.Windows.Forms.Panel
    Friend WithEvents pnlClient As System.Windows.Forms.Panel
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dtpPostingDate As ControlsLib.BMDatePicker
    Friend WithEvents chkPostToGL As ControlsLib.TGCheckBox
    Friend WithEvents tsbVoidCredit As ToolStripButton
    Friend WithEvents pnlVEOP As Panel
    Friend WithEvents chkAllAccountTypes As ControlsLib.TGCheckBox
    Friend WithEvents cboVendorCode As SharedObjects.kwCombobox
    Friend WithEvents pbVendorSwitch As PictureBox
    Friend WithEvents colDescription As DataGridViewTextBoxColumn
    Friend WithEvents colExpenseGLAccount As DataGridViewComboBoxColumn
    Friend WithEvents colCostCenter As DataGridViewComboBoxColumn
    Friend WithEvents colExtendedPrice As DataGridViewTextBoxColumn
    Friend WithEvents colIs1099 As DataGridViewCheckBoxColumn
    Friend WithEvents cboOtherPayee As SharedObjects.kwCombobox
    Friend WithEvents cmbEmployee As SharedObjects.kwCombobox
    Friend WithEvents rdoOtherPayee As ControlsLib.BMRadioButton
    Friend WithEvents rdoEmployee As ControlsLib.BMRadioButton
    Friend WithEvents rdoVendor As ControlsLib.BMRadioButton

    ''' <summary>
    ''' Holds zero, the Integer default, until form code assigns a client.
    ''' </summary>
    Private curClientID As Integer
    Private mCurPayeeType As AlmeVo.Enums.ObjectTypes
    Private mCurVendorCredit As APClasses.VendorCreditMemo
    Private curBasis As AlmeVo.Enums.AccountingBasis

    Private WithEvents cb As BMComboBox
    Private dp As DateTimePicker
    Private bShowLineItemPostingCodeColumn As Boolean

End Class
