' Opens the invoice selected in the viewer's main grid and declares delegate signatures for
' reading and setting grid, toolbar, text box, combo box, check box and other control state.
' OpenSelectedInvoice logs its entry, takes the first selected row and decides from the filter
' combo index whether invoice navigation is offered. It then opens either the older invoice entry
' form without blocking or, when the new AP process is on, the newer entry form as a modal dialog
' built on _invoiceEntry. Failures while opening are shown to the user, and the elapsed time is
' logged on every path.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization

Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports APApplicationLayer
Imports APCheckPrinting
Imports APClasses
Imports APVendorManagement
Imports CaliberData
Imports CommonClasses
Imports Reports
Imports ControlsLib
Imports SharedObjects
Imports BelteLin
Imports EmailLibrary

Imports AP___Invoice_Entry
Imports AP___Vendor_Maintenance
Imports AP___Voucher_Approve
Imports Caliber.Base.Delegates

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Sub OpenSelectedInvoice(ByVal gGuid As Guid)

        ' The MethodInfo is found by name, instance non-public binding and a single Guid
        ' parameter, so renaming the method or changing its parameters breaks the lookup used by
        ' all three logger calls.
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceViewer).GetMethod("OpenSelectedInvoice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Guid)}, Nothing), "AP.Invoice Viewer", New Object() {gGuid}, False)
        ' Started after Enter and stopped in Finally, so the logged time covers the body even when
        ' it throws.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The inner handler shows any failure to the user and swallows it, so the outer Catch
            ' only records faults raised outside it, such as by the message box itself.
            Try
                Dim bInNewWindow As Boolean = False
                ' The comparison is for equality, so only Ctrl held alone counts, and Ctrl plus
                ' Shift does not.
                If Control.ModifierKeys = Keys.Control Then
                    bInNewWindow = True
                End If

                ' With no selected row nothing opens, though the timing is still logged.
                If dgMain.SelectedRows.Count > 0 Then
                    ' Each grid row's Tag carries its source DataRow, and the InvoiceID column is
                    ' read from that row.
                    Dim lInvoiceID As Integer = DirectCast(dgMain.SelectedRows(0).Tag, DataRow).Item("InvoiceID")
                    ' Records the grid's own index for the selected row in the form-level
                    ' mCurrentIndex field.
                    mCurrentIndex = dgMain.GetRowIndex(dgMain.SelectedRows(0))

                    Dim bShowInvoiceNavigation As Boolean = False
                    ' Combo indexes 15 and 17 always allow navigation. Index 16 allows it only
                    ' while the approve button is enabled, and every other index disables it.
                    Select Case GetComboBoxSelectedIndex()
                        Case 15, 17
                            bShowInvoiceNavigation = True
                        Case 16
                            If bbApprove.Enabled Then
                                bShowInvoiceNavigation = True
                            End If
                    End Select

                    If Not Globals.DT.UseNewAPProcess() Then
                        ' If bShowInvoiceNavigation is true, get the InvoiceIDs from the current row to the end of the list and put them in an ArrayList
                        Dim alInvoicestoNavigate As New ArrayList
                        If bShowInvoiceNavigation Then
                            ' The position is taken in AllRows order, which is also the order the
                            ' loop below walks.
                            Dim iCurrentIndex As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))
                            ' Collects the IDs from the selected row through the last row,
                            ' inclusive. With 10 rows and the selection at index 3, the list holds
                            ' the IDs of rows 3 to 9, which is seven entries. Without navigation
                            ' the list stays empty but is still passed.
                            For i As Integer = iCurrentIndex To dgMain.AllRows.Count - 1
                                alInvoicestoNavigate.Add(DirectCast(dgMain.AllRows(i).Tag, DataRow).Item("InvoiceID"))
                            Next
                        End If

                        ' The older form takes the invoice ID, user and navigation list but not
                        ' gGuid, and it is shown without blocking, so the viewer stays usable.
                        fInv = New frmInvoiceEntry(0, 0, lInvoiceID, SharedObjects.Globals.gUsr, bShowInvoiceNavigation, alInvoicestoNavigate)
                        If bInNewWindow Then fInv.ResetSizeAndLoc()
                        fInv.Show()
                        fInv.BringToFront()
                    Else
                        ' The thrown exception is caught by the inner handler and appears to the
                        ' user as a message box.
                        If _invoiceEntry Is Nothing Then
                            Throw New Exception("Cannot open invoice because the application is unavailable (null).")
                        End If
                        ' ShowDialog blocks until the form closes, and Using then disposes it.
                        ' Only this path passes gGuid.
                        Using frmNewInvoice As New APForms.Forms.frmAPInvoiceEntry(_invoiceEntry, gGuid, bShowInvoiceNavigation, lInvoiceID)
                            frmNewInvoice.ShowDialog()
                        End Using
                    End If

                End If
            Catch ex As Exception
                ' The message box caption is the brand name taken from the shared globals.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceViewer).GetMethod("OpenSelectedInvoice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Guid)}, Nothing), ex)
            ' A bare Throw rethrows with the original stack trace after the fault is recorded.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceViewer).GetMethod("OpenSelectedInvoice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Guid)}, Nothing), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try

    End Sub


#Region " Base Delegates"
    ''' <summary>
    ''' Each signature takes the target control (and, for toolbar items, the owning Bar) as a
    ''' parameter, so one delegate shape serves every control of that type and its target can be
    ''' supplied as an argument to Control.Invoke.
    ''' </summary>
    Public Delegate Sub DEL_ClearDGRows(ByVal dg As DJDataGridView)
    Public Delegate Function DEL_GetDGColumn(ByVal dg As DJDataGridView, ByVal index As Integer) As DataGridViewColumn
    Public Delegate Function DEL_GetDGSortDirection(ByVal dg As DJDataGridView) As SortOrder
    Public Delegate Function DEL_GetDGSortedColumn(ByVal dg As DJDataGridView) As DataGridViewColumn
    Public Delegate Function DEL_GetDGRowCount(ByVal dg As DJDataGridView) As Integer
    Public Delegate Function DEL_GetToolStripComboBoxSelectedIndex(ByVal ts As Bar, ByVal cmb As BarEditItem) As Integer
    Public Delegate Function DEL_GetToolStripComboBoxSelectedItem(ByVal ts As Bar, ByVal cmb As BarEditItem) As String
    Public Delegate Function DEL_GetTextBoxText(ByVal txtbox As DJTextBox) As String
    Public Delegate Function DEL_GetkwComboBoxItemCount(ByVal ccmb As kwCombobox) As Integer
    Public Delegate Function DEL_GetkwComboBoxSelectedItem(ByVal ccmb As kwCombobox) As Object
    Public Delegate Function DEL_GetCheckBoxValue(ByVal chk As CheckBox) As Boolean
    Public Delegate Function DEL_GetRadioButtonValue(ByVal rdo As RadioButton) As Boolean
    Public Delegate Function DEL_GetControlEnable(ByVal ctl As Control) As Boolean
    Public Delegate Function DEL_GetToolstripItemEnable(ByVal ts As Bar, ByVal tsi As BarButtonItem) As Boolean

    Public Delegate Function DEL_GetLabelText(ByVal lbl As Label) As String
    ''' <summary>
    ''' BMComboBox and kwCombobox get separate delegates because each signature is bound to one
    ''' control type.
    ''' </summary>
    Public Delegate Function DEL_GetComboBoxSelectedIndex(ByVal ccmb As BMComboBox) As Integer
    Public Delegate Function DEL_GetComboBoxSelectedItem(ByVal ccmb As BMComboBox) As Object

    Public Delegate Function DEL_GetControlSize(ByVal ctl As Control) As System.Drawing.Size
    Public Delegate Function DEL_GetControllocation(ByVal ctl As Control) As System.Drawing.Point
    Public Delegate Function DEL_GetDTPValue(ByVal dtp As DateTimePicker) As Date
    Public Delegate Function DEL_GetToolStripButtonChecked(ByVal ts As Bar, ByVal tsb As BarButtonItem) As Boolean
    Public Delegate Function DEL_GetDGColumns(ByVal dg As DJDataGridView) As DataGridViewColumnCollection

    Public Delegate Sub DEL_UpdatePanel(ByVal pnl As Panel)
    Public Delegate Sub DEL_SetCheckBoxValue(ByVal chk As CheckBox, ByVal checked As Boolean)
    Public Delegate Sub DEL_SetControlEnable(ByVal ctl As Control, ByVal bEnabled As Boolean)
    Public Delegate Sub DEL_SetDGCellSelected(ByVal dg As DJDataGridView, ByVal rowIndex As Integer, ByVal colName As String)
    Public Delegate Sub DEL_SetDGDataSource(ByVal dg As DJDataGridView, ByVal ds As DataSet)
    ''' <summary>
    ''' The last two parameters match the results of DEL_GetDGSortedColumn and
    ''' DEL_GetDGSortDirection, so a column and direction read from one grid can be passed straight
    ''' in.
    ''' </summary>
    Public Delegate Sub DEL_SetMasterDGDataSource(ByVal dg As DJDataGridView, ByVal ds As DataSet, ByVal sortCol As DataGridViewColumn, ByVal sortDir As SortOrder)
    Public Delegate Sub DEL_SetDGColumnVisible(ByVal dg As DJDataGridView, ByVal col As DataGridViewColumn, ByVal bVisible As Boolean)
    Public Delegate Sub DEL_SetDGColumnReadOnly(ByVal dg As DJDataGridView, ByVal col As DataGridViewColumn, ByVal bReadOnly As Boolean)
    Public Delegate Sub DEL_SetDGReadOnly(ByVal dg As DJDataGridView, ByVal bReadOnly As Boolean)
    Public Delegate Sub DEL_SetkwComboBoxSelectedItem(ByVal ccmb As kwCombobox, ByVal item As Object)

    Public Delegate Sub DEL_SetTextBoxReadOnly(ByVal txt As DJTextBox, ByVal bReadOnly As Boolean)
    Public Delegate Sub DEL_SetTextBoxText(ByVal txtbox As DJTextBox, ByVal txt As String)
    Public Delegate Sub DEL_SetToolStripButtonChecked(ByVal ts As Bar, ByVal tsb As BarButtonItem, ByVal bChecked As Boolean)
    ''' <summary>
    ''' Status labels and progress bars are addressed together with their owning Bar, the same way
    ''' as the buttons above.
    ''' </summary>
    Public Delegate Sub DEL_SetToolStripLabelText(ByVal ts As Bar, ByVal sb As BarStaticItem, ByVal txt As String)
    Public Delegate Sub DEL_SetToolStripProgressBarValue(ByVal ts As Bar, ByVal pb As BarEditItem, ByVal val As Integer)
    Public Delegate Sub DEL_SetToolstripItemEnable(ByVal ts As Bar, ByVal tsi As BarButtonItem, ByVal bEnabled As Boolean)

    ''' <summary>
    ''' Matches DEL_GetDTPValue, so a date read from one picker can be written back unchanged.
    ''' </summary>
    Public Delegate Sub DEL_SetDTPValue(ByVal dtp As DateTimePicker, ByVal value As Date)
    Public Delegate Sub DEL_FocusControl(ByVal ctl As Control)
#End Region

    ''' <summary>
    ''' Takes no arguments, so handlers receive neither a sender nor event data.
    ''' </summary>
    Public Delegate Sub ToolboxClosedEventHandler()

End Class
