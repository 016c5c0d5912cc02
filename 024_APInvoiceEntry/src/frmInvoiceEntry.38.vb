' Handles a few invoice-entry form events, declares the form's edit-status enum and its delegate
' signatures, and defines a base class that keeps form settings in binary files. An on-hold check
' refuses to turn on for manual-check or on-line payment methods. The vendor combos record a newly
' typed name and whether Tab was the last key pressed. Each handler ends with FsThemeFix, which
' restores the grid's column header height under one skin. FormSettings subclasses are written to
' and read from a file named after their declaring form under the user settings path, and loading
' replaces the caller's object.
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.CommonDialogs.Internal
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports Caliber.AP.BLL
Imports Serilog

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "
#End Region

#Region " Methods "

#Region "  Form Methods & Event Handlers"

    Private Sub chkOnHold_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) _
        Handles chkOnHold.EditValueChanging

        ' Only the change to checked is vetted, and clearing the box always passes through.
        If e.NewValue <> True Then Exit Sub

        ' If nothing is selected, or the item is not a ListItem, TryCast yields Nothing and
        ' placing the invoice on hold is allowed.
        Dim selectedItem As Common_Objects.ListItem = TryCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), Common_Objects.ListItem)
        If selectedItem IsNot Nothing Then
            Dim paymentType As AlmeVo.Enums.PaymentTypes = CType(selectedItem.Value, AlmeVo.Enums.PaymentTypes)
            If paymentType = AlmeVo.Enums.PaymentTypes.ManualCheck Or paymentType = AlmeVo.Enums.PaymentTypes.OnLine Then
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Manual or On-Line payments can not be placed into On Hold status.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Cancelling the change keeps the box unchecked. FsThemeFix runs after the message
                ' box, so the grid header height is restored once the dialog closes.
                e.Cancel = True
                FsThemeFix()
            End If
        End If

    End Sub

    Private Sub cboPaymentMethods_ClientSizeChanged(sender As Object, e As EventArgs) _
        Handles cboPaymentMethods.ClientSizeChanged

        ' A resize of the payment combo also reapplies the header height.
        FsThemeFix()

    End Sub

    ''' <summary>
    ''' This handles the newly created vendor name.
    ''' -----
    ''' Note: This event is handled when there is no existing vendor code and the user is entering a new vendor name.
    ''' </summary>
    Private Sub cboVendors_ProcessNewValue(sender As Object, e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) _
        Handles cboVendors.ProcessNewValue

        ' Keeps the text exactly as typed at the moment the editor reports a value that is not in
        ' its list.
        _newVendorName = cboVendors.Text
        FsThemeFix()

    End Sub

    Private Sub cboVendors_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) _
        Handles cboVendors.PreviewKeyDown, cboVendorCode.PreviewKeyDown

        ' Both vendor combos share this flag. Any key other than Tab resets it to False, so it
        ' reflects only the most recent key pressed in either combo.
        _keyTabPressedVendor = (e.KeyCode = Keys.Tab)
        FsThemeFix()

    End Sub

#End Region ' Form Methods

#End Region ' Methods

#Region " FIELDS "

#End Region ' FIELDS

#Region " Local Utility Functions "

    ''' <summary>
    ''' Does nothing until the grid view exists, and does nothing under any other skin. Under the
    ''' named skin it resets the column panel height to the stored _fsThemeGvHeight value.
    ''' </summary>
    Private Sub FsThemeFix()

        If (Not gvILIS Is Nothing) Then
            ' If LookAndFeel is Nothing, the null-conditional comparison yields Nothing, which If
            ' treats as False.
            If (LookAndFeel?.ActiveSkinName = "melribexskin") Then
                gvILIS.ColumnPanelRowHeight = _fsThemeGvHeight
            End If
        End If

    End Sub

#End Region ' Local Utility Functions

#Region " Delegates "

    ''' <summary>
    ''' The members implicitly take the values 0, 1 and 2 in order.
    ''' </summary>
    Public Enum EditStatuses
        UnlockEverything = 0
        GLItemsExist
        [ReadOnly]
    End Enum

#Region " Form Delegates "

    Public Delegate Sub NextInvoiceEventHandler()

#Region " ComboBox Delegate defis "

    ''' <summary>
    ''' Signature for filling a lookup grid from a list of records, where the two column names
    ''' select the displayed field and the value field.
    ''' </summary>
    Private Delegate Sub DEL_SetupLookupComboBox(cbo As InvoiceEntryGridLookup, records As List(Of Object),
                                                    columnVisible As String, columnValue As String)


    Public Delegate Sub DEL_ClearComboBox(ByVal ccmb As ControlsLib.BMComboBox)



    Public Delegate Sub DEL_SetComboBoxText(ByVal cmb As ControlsLib.BMComboBox, ByVal txt As String)











    Public Delegate Function DEL_GetComboItemCount(ByVal cmb As ControlsLib.BMComboBox) As Integer



    Public Delegate Function DEL_GetComboBoxSelectedIndex(ByVal ccmb As ControlsLib.BMComboBox) As Integer

#End Region ' ComboBox Delegate defis

#Region " DatepickerInvoice Delegate Defs "



    Public Delegate Function DEL_ValidateDTPInput(ByVal dtp As ControlsLib.BMDatePickerInvoice) As Boolean

#End Region ' DatepickerInvoice Delegate Defs

#Region " DataGrid Delegate Defs "


    ''' <summary>
    ''' Each grid signature takes the grid control itself as its first argument, so one delegate
    ''' type serves every grid on the form.
    ''' </summary>
    Public Delegate Sub DEL_ClearDGRowsThreadSafe(ByVal dg As ControlsLib.BMDataGridView)

    Public Delegate Function DEL_GetDGRowCount(ByVal dg As ControlsLib.BMDataGridView) As Integer
    Public Delegate Sub DEL_SetDGCellSelected(ByVal dg As DevExpress.XtraGrid.GridControl,
                                              ByVal rowIndex As Integer, ByVal colName As String)
    Public Delegate Sub DEL_SetDGCellRowCellValue(ByVal dg As DevExpress.XtraGrid.GridControl,
                                                  ByVal rowIndex As Integer, ByVal colName As String, ByVal value As Object)
    Public Delegate Sub DEL_AddDGRowsThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgr As DataGridViewRow)
    Public Delegate Sub DEL_ClearDGCellItems(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgc As DataGridViewComboBoxCell)
    Public Delegate Sub DEL_AddDGCellComboItem(ByVal dg As DevExpress.XtraGrid.GridControl,
                                               ByVal dgc As DataGridViewComboBoxCell, ByVal item As String)

    Public Delegate Function DEL_GetDGColumnIndex(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal colName As String) _
        As Integer

    Public Delegate Function DEL_GetDGColumn(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal colname As String) _
        As DevExpress.XtraGrid.Columns.GridColumn

    Public Delegate Sub DEL_SetDGColumnReadOnly(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal colname As String,
                                                ByVal bReadOnly As Boolean)

    Public Delegate Sub DEL_SetDGColumnvisible(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal colname As String,
                                                ByVal bvisible As Boolean)



    Public Delegate Function DEL_GetDGRow(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal index As Integer) As Object
    Public Delegate Function DEL_GetDGRows(ByVal dg As System.Windows.Forms.DataGridView) As DataGridViewRowCollection
    Public Delegate Function DEL_GetDXDGV(ByVal dg As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.Views.Grid.GridView
    Public Delegate Function DEL_GetDG(ByVal dg As System.Windows.Forms.DataGridView) As DataGridView

    Public Delegate Function DEL_GetDGColumnName(ByVal dg As DevExpress.XtraGrid.GridControl,
                                                  ByVal dgc As DevExpress.XtraGrid.Columns.GridColumn) As String

    Public Delegate Function DEL_GetDGColumnNameByIndex(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal index As Integer) _
        As String
#End Region ' DataGrid Delegate Defs

#Region " Checkbox Delegate Defs "

    ''' <summary>
    ''' Checkbox signatures read or write state on the custom TGCheckBox type, not on a plain
    ''' CheckBox.
    ''' </summary>
    Public Delegate Function DEL_GetCheckBoxValue(ByVal chk As ControlsLib.TGCheckBox) As Boolean

    Public Delegate Sub DEL_SetCheckBoxValue(ByVal chk As ControlsLib.TGCheckBox, ByVal checked As Boolean)

    Public Delegate Function DEL_GetCheckBoxAutoCheck(ByVal chk As ControlsLib.TGCheckBox) As Boolean

#End Region ' Checkbox Delegate Defs

#Region " Textbox Delegate Defs "
#End Region ' Textbox Delegate Defs

    Public Delegate Sub DEL_ClearGridBox(ByVal ccmb As InvoiceEntryGridLookup)

    Public Delegate Function DEL_GetRadioButtonValue(ByVal rdo As RadioButton) As Boolean





    ''' <summary>
    ''' A bar item is enabled through its owning bar, so both are passed.
    ''' </summary>
    Public Delegate Sub DEL_SetToolstripItemEnable(ByVal ts As DevExpress.XtraBars.Bar, ByVal tsi As DevExpress.XtraBars.BarButtonItem,
                                                   ByVal bEnabled As Boolean)
    Public Delegate Sub DEL_SetControlEnable(ByVal ctl As Control, ByVal bEnabled As Boolean)

    Public Delegate Sub DEL_SetControlVisible(ByVal ctl As Control, ByVal bVisible As Boolean)
    Public Delegate Sub DEL_SetToolTipText(ByVal tt As ToolTip, ByVal ctl As Control, ByVal ttText As String)

    Public Delegate Sub DEL_FocusControl(ByVal ctl As Control)

#End Region ' Form Delegates

#End Region ' Delegates

End Class

#Region " LOOKUP TABLES "
''' <summary>
''' Subclasses carry the serializable settings fields. The file is keyed by the declaring form's
''' name, not by the subclass itself.
''' </summary>
<Serializable()> Public MustInherit Class FormSettings
#Region " Data Members "

        ''' <summary>
        ''' Kept out of the settings file. An instance produced by deserialization has this field
        ''' set to Nothing, because constructors are not run during deserialization.
        ''' </summary>
        <NonSerialized()> Private _logger As ILogger

#End Region ' Data Members

    Protected Sub New()
        ' The logger is obtained for the runtime subclass type, not for FormSettings.
        _logger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)
    End Sub

    ''' <summary>
    ''' ByRef lets the deserialized object replace the caller's variable. When no file exists, the
    ''' argument keeps its current values.
    ''' </summary>
    Public Sub LoadFormSettings(ByRef fSettings As Object) 'easier to use reflection than overloading and passing by ref solution

        Try
            Dim sFormName As String = fSettings.GetType.FullName

            Dim sSettingsPath As String = ""
            ' For a nested type whose full name is the prefix followed by
            ' AP.frmInvoiceEntry+Settings, the name is cut at the last '+' and the prefix is
            ' removed, leaving AP.frmInvoiceEntry. The file is then gUserSettingsPath &
            ' "AP.frmInvoiceEntry_settings.bin".
            If sFormName.Trim.ToLower.Contains("caliber.") Then
                sFormName = sFormName.Substring(0, sFormName.LastIndexOf("+")).Replace("Caliber.", "") 'the plus version comes from the Nested classes in the Correspondence form code. And the Replace code was for InvoiceEntryForms
            End If
            ' The path is plain concatenation, so gUserSettingsPath must already end with a
            ' directory separator.
            sSettingsPath = Globals.gUserSettingsPath & sFormName & "_settings.bin"
            If System.IO.File.Exists(sSettingsPath) = True Then
                Dim stream As New System.IO.FileStream(sSettingsPath, IO.FileMode.Open)
                ' The Finally block closes the file even when Deserialize throws, which leaves the
                ' settings file unlocked.
                Try
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    ' The result is assigned without checking that it is the same type as the
                    ' object that was passed in.
                    fSettings = formatter.Deserialize(stream)
                    stream.Flush()
                Finally
                    stream.Close()
                    stream.Dispose()
                    stream = Nothing
                End Try
            End If
        Catch ex As Exception

            If ex.Message <> "End of Stream encountered before parsing was completed." Then
                'this gets thrown from serialization, which is not allowing me to fix it. So I don't want to send notifications unless some other error is thrown.
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The file name is derived the same way as in LoadFormSettings, so a save and a later load for
    ''' the same type meet at one file.
    ''' </summary>
    Public Sub SaveFormSettings(ByRef fSettings As Object) 'easier to use reflection than overloading and passing by ref solution
        Try
            Dim sFormName As String = fSettings.GetType.FullName
            Dim sSettingsPath As String = ""
            If sFormName.Trim.ToLower.Contains("caliber.") Then
                sFormName = sFormName.Substring(0, sFormName.LastIndexOf("+")).Replace("Caliber.", "") 'the plus version comes from the Nested classes in the Correspondence form code. And the Replace code was for InvoiceEntryForms
            End If
            sSettingsPath = Globals.gUserSettingsPath & sFormName & "_settings.bin"
            Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Serializing into memory first means a serialization failure throws before
            ' FileMode.Create truncates any existing settings file.
            Dim buffer As New System.IO.MemoryStream()
            formatter.Serialize(buffer, fSettings)
            Dim stream As New System.IO.FileStream(sSettingsPath, IO.FileMode.Create)
            Try
                buffer.WriteTo(stream)
                stream.Flush()
            Finally
                stream.Close()
                stream.Dispose()
                stream = Nothing
            End Try
        Catch ex As Exception
            ' Failures whose messages contain either fragment, compared case-insensitively, are
            ' dropped silently. All other failures are logged with the method name attached.
            If ex.Message.IndexOf("since the data was loaded", System.StringComparison.OrdinalIgnoreCase) < 0 AndAlso ex.Message.IndexOf("being used by another process", System.StringComparison.OrdinalIgnoreCase) < 0 Then
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, ex.Message)
            End If
        End Try

    End Sub

End Class

#End Region ' LOOKUP TABLES
