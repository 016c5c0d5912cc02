' Supports the invoice entry form by building grid lookup editors for the line-item grid, writing
' errors to both a database log and Serilog, enabling or disabling the payee and payment-method
' controls, and reloading the cost center combo on a background worker. The payee controls depend
' on the shared hold and rejected flags. The cost center reload runs its query on the worker
' thread, then fills the combo through thread-safe helpers. Between steps it checks for
' cancellation and clears bSelecting if cancelled.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Reflection
Imports Serilog
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Imports APApplicationLayer.Common
Imports Caliber.Application.Notes
Imports Caliber.Application.AP
Imports AP.Inv
Imports AP.InvDetails
Imports AP.InvtPay
Imports CaliberData
Imports AP.Vendors
Imports AP.ScanDocs
Imports Caliber.Application.Methods
Imports APApplicationLayer.AP
Imports CaliberDocuments
Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns a lookup editor that stores valuemember and shows only the colname column, filtering
    ''' rows by their leading text as the user types.
    ''' </summary>
    Private Function BuildRepositoryLookupItem(dt As DataTable, displaymember As String, valuemember As String, colname As String) As RepositoryItemGridLookUpEdit
        Dim ril As RepositoryItemGridLookUpEdit
        ril = New RepositoryItemGridLookUpEdit()
        ril.DataSource = dt
        ril.DisplayMember = colname
        ril.ValueMember = valuemember
        ril.Name = "ril" & colname
        ril.NullText = ""
        ' Any popup built here refreshes the focused gvILIS row when it closes, so the chosen
        ' value is redrawn at once.
        AddHandler ril.CloseUp, AddressOf EditorClosed
        ril.ImmediatePopup = True
        ril.AutoComplete = True
        ril.TextEditStyle = TextEditStyles.Standard
        ril.PopupFilterMode = PopupFilterMode.StartsWith
        ' PopulateViewColumns adds one column per DataTable column, so the loop must hide every
        ' column except colname.
        ril.PopulateViewColumns()
        For Each col As GridColumn In ril.View.Columns
            If col.FieldName <> colname Then
                col.Visible = False
            Else
                col.SortMode = ColumnSortMode.DisplayText
            End If
        Next
        Return ril
    End Function

    Private Sub EditorClosed(sender As Object, e As CloseUpEventArgs)
        gvILIS.RefreshRow(gvILIS.FocusedRowHandle)
    End Sub

    ''' <summary>
    ''' Writes the message to the InsertErrorLog procedure, tagged with the invoice object type and
    ''' current user, and then logs the exception to Serilog. Any failure is caught and logged under
    ''' this method's own name, so callers never see an exception. If the database step throws, the
    ''' Serilog entry for the original error is skipped.
    ''' </summary>
    Private Sub AddItemToLog(err As String, generatedEx As Exception, methodName As String)
        Dim params As OleDbParameter()
        Dim errMsg As String
        Try
            params = CType(New ArrayList() From {
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, AlmeVo.Enums.ObjectTypes.Invoice, "@RefType", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, usrRefID, "@UserID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, err, "@Text", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDbParameter)), OleDbParameter())
            ' The connection is disposed in Finally, so it is released even when ExecuteSP throws.
            Dim db As New CaliberData.Data(cnSTRING, wsURL, cnType)
            Try
                errMsg = ""
                db.ExecuteSP("[InsertErrorLog]", params, errMsg)
            Finally
                db.Dispose()
            End Try
            _logger.ForContext("ErrorLogMessage", err).ForContext("MethodName", methodName).Error(generatedEx, generatedEx.Message)
        Catch ex As Exception
            _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try
    End Sub

    Private Sub DisablePayeeControls(bDisabled As Boolean)
        Dim bEnabled As Boolean
        Dim li As Common_Objects.ListItem
        ' Each payee control is enabled only when bDisabled is False and the invoice is neither on
        ' hold nor rejected; the employee option also needs mCanSelectEmployeeAsPayee.
        bEnabled = Not bDisabled
        SetControlEnable_THREADSAFE(rVendor, bEnabled And Not bOnHold And Not bRejected)
        SetControlEnable_THREADSAFE(rEmployee, bEnabled And Not bOnHold And Not bRejected And mCanSelectEmployeeAsPayee)
        SetControlEnable_THREADSAFE(rdoOtherPayee, bEnabled And Not bOnHold And Not bRejected)
        SetControlEnable_THREADSAFE(rdoHomeowner, bEnabled And Not bOnHold And Not bRejected)
        SetControlEnable_THREADSAFE(cboVendors, bEnabled And Not bOnHold And Not bRejected)
        SetControlEnable_THREADSAFE(cboEmployees, bEnabled And Not bOnHold And Not bRejected)
        SetControlEnable_THREADSAFE(cboOtherPayees, bEnabled And Not bOnHold And Not bRejected)
        SetControlEnable_THREADSAFE(cboOwners, bEnabled And Not bOnHold And Not bRejected)
        ' The payment method combo also stays enabled while its selection is Undefined. For
        ' example, bDisabled=True with Undefined gives False Or True, which enables it. With no
        ' selection, its state is left unchanged.
        li = CType(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), Common_Objects.ListItem)
        If li IsNot Nothing Then
            SetControlEnable_THREADSAFE(cboPaymentMethods, CBool((bEnabled And Not bOnHold And Not bRejected) Or li.Value = AlmeVo.Enums.PaymentTypes.Undefined))
        End If
    End Sub

    ''' <summary>
    ''' BackgroundWorker DoWork handler, so every UI access goes through the THREADSAFE helpers.
    ''' </summary>
    Private Sub UpdateCostCenterThreaded(sender As Object, e As DoWorkEventArgs)
        Dim sql As String
        Dim errMsg As String
        Dim ds As DataSet
        Dim client As InvoiceClient
        Dim selectedCC As SharedObjects.ComboObj
        Dim cc As SharedObjects.ComboObj
        sql = ""
        errMsg = ""
        Dim db As New CaliberData.Data(cnSTRING, wsURL, cnType)
        Try
            ds = New DataSet()
            client = CType(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient)
            ' Users without all-cost-center access get only the cost centers assigned to them for
            ' the selected client.
            If Not usrAllCostCenters Then
                sql = CStr("EXEC LoadAssignedCostCenters " & AlmeVo.xNullFunctions.iNull(client.ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(usrRefID, 1, True))
            Else
                sql = CStr("EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(client.ClientID, 1, True))
            End If
            db.SelectFill(sql, "CC", ds, errMsg)
        Finally
            db.Dispose()
        End Try
        ' A query error is logged but not fatal; the combo is still rebuilt, holding only the
        ' fixed entries when the table is absent.
        If errMsg <> "" Then
            AddItemToLog(errMsg, New Exception(errMsg), MethodBase.GetCurrentMethod().Name)
        End If
        ' On cancellation the combo may be left partly filled; only bSelecting is reset.
        If CType(sender, BackgroundWorker).CancellationPending Then
            bSelecting = False
            Exit Sub
        End If
        selectedCC = Nothing
        cc = Nothing
        ClearComboBoxTHREADSAFE(cmbCostCenter)
        ' The "NONE" entry with ID 0 is offered only to users with all-cost-center access.
        If usrAllCostCenters Then
            cc = New SharedObjects.ComboObj(0, "NONE")
            AddObjectToComboBox_THREADSAFE(cmbCostCenter, cc)
        End If
        cc = New SharedObjects.ComboObj(-1, "Use Line Item Cost Center")
        AddObjectToComboBox_THREADSAFE(cmbCostCenter, cc)
        If CType(sender, BackgroundWorker).CancellationPending Then
            bSelecting = False
            Exit Sub
        End If
        ' The line-item entry (ID -1) is the default selection unless the invoice matches a loaded
        ' row.
        selectedCC = cc
        If ds.Tables.Contains("CC") Then
            For Each row As DataRow In ds.Tables("CC").Rows
                ' The display text joins number and name, so CostCenterNumber 100 and
                ' CostCenterName Admin show as "100-Admin".
                cc = New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(row("CostCenterID"), 0, True)), AlmeVo.xNullFunctions.sNull(row("CostCenterNumber"), 0, True) & "-" & AlmeVo.xNullFunctions.sNull(row("CostCenterName"), 0, True))
                AddObjectToComboBox_THREADSAFE(cmbCostCenter, cc)
                ' Only a saved invoice (InvoiceID > 0) preselects its PaymentCCID; if several rows
                ' match, the last one wins.
                If curInvoice IsNot Nothing AndAlso curInvoice.InvoiceID > 0 AndAlso curInvoice.PaymentCCID = cc.ID Then
                    selectedCC = cc
                End If
            Next
        End If
        If CType(sender, BackgroundWorker).CancellationPending Then
            bSelecting = False
            Exit Sub
        End If
        SetComboSelectedItem_THREADSAFE(cmbCostCenter, selectedCC)
    End Sub

End Class
