' Handles the toolbar actions of an invoice list: paying the checked invoices, checking or
' unchecking every row, and reacting to invoice-saved and view-vendor events. Paying walks the
' grid rows and revalidates each checked invoice against the database. It sets aside invoices
' whose vendor has an insurance payment hold, refreshes amounts and balances through a stored
' procedure, and passes the rest to one of two payment dialogs chosen by UseNewAPProcess. Every
' handler uses the same wrapper: an inner Try shows errors to the user, while the outer Try logs
' faults, rethrows them and always records the elapsed time.
Imports Common_Objects.CommonFunctions
Imports Common_Objects.APEnumerations
Imports Common_Objects
Imports SharedObjects
Imports APApplicationLayer
Imports AlmeVo
Imports ControlsLib

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl



#Region "Button Click Events"

    ''' <summary>
    ''' Builds the list of payable invoices in several passes and then opens a payment dialog. Any
    ''' validation failure or any failed balance lookup ends the whole action before a dialog is
    ''' shown.
    ''' </summary>
    Private Sub bbPayInvoices_Click(sender As Object, e As EventArgs) Handles bbPayInvoices.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                Dim checkedInvoices As New ArrayList
                ' firstWarning marks that at least one checked invoice was held. holdCount and
                ' heldVendors count the distinct vendors behind those holds.
                Dim firstWarning As Boolean = False
                Dim holdCount As Integer = 0
                Dim heldVendors As New ArrayList

                For Each dgr As DJDataGridViewRow In dgMain.AllRows
                    ' Only rows with the check column set take part. Unchecked rows are never
                    ' validated.
                    If dgMain.GetCellValue(dgr, colCheck.Index) Then
                        If IsValidated(dgr) Then
                            ' A null InsurancePaymentHold counts as False, so the invoice is added
                            ' to the pay list.
                            If Not xNullFunctions.bNull(CType(dgr.Tag, DataRow).Item("InsurancePaymentHold"), False) Then
                                Dim ir As New InvoiceViewerRecord(dgr.Tag, Nothing)
                                checkedInvoices.Add(ir)
                            Else
                                ' heldVendors removes duplicate PayeeIDs, so holdCount counts
                                ' vendors, not invoices. For example, three held invoices from two
                                ' payees give holdCount = 2.
                                If Not heldVendors.Contains(xNullFunctions.iNull(CType(dgr.Tag, DataRow).Item("PayeeID"))) Then
                                    heldVendors.Add(xNullFunctions.iNull(CType(dgr.Tag, DataRow).Item("PayeeID")))
                                    holdCount += 1
                                End If
                                firstWarning = True
                            End If
                        Else
                            Dim dr As DataRow = dgr.Tag
                            ' The invoice number and its " - " separator are added only when the
                            ' number is non-empty. Otherwise the label is just the payee name, two
                            ' spaces and the formatted amount.
                            Dim fullInvoiceNumber As String = IIf(xNullFunctions.sNull(dr.Item("InvoiceNumber")) <> "", xNullFunctions.sNull(dr.Item("InvoiceNumber")) & " - ", "") & xNullFunctions.sNull(dr.Item("PayeeName")) & ":  " & FormatCurrency(xNullFunctions.decNull(dr.Item("Amount")))
                            ' Cancel stops the whole pay action. OK moves on to the next row, but
                            ' this invoice is never added to checkedInvoices.
                            If MsgBox("This invoice (" & fullInvoiceNumber & ") is no longer valid to pay.  Clicking the 'Refresh' button will usually clear invoices that are no longer ready to pay." & vbCrLf & vbCrLf & "If there are other invoices to be paid and you wish to continue, click the 'OK' button.", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "Invalid Invoice Payment") = MsgBoxResult.Cancel Then
                                Exit Sub
                            End If
                        End If
                        ' This check sits outside the validity and hold branches, so it runs for
                        ' every checked row, including invalid and held ones. The first failure
                        ' ends the action without any payment, and AreLineItemsValidated has
                        ' already shown its own message.
                        If Not AreLineItemsValidated(dgr) Then
                            Exit Sub
                        End If
                    End If
                Next

                ' Which message appears depends on whether any invoice is left to pay after the
                ' held ones were removed.
                If firstWarning Then
                    If checkedInvoices.Count > 0 Then
                        MsgBox(holdCount.ToString & " of the selected vendors have expired insurance policies that designate that payments are to be held if expired.  Some payments have been excluded.", MsgBoxStyle.Information, gBrandName)
                    Else
                        MsgBox("The selected vendors have expired insurance policies that designate that payments are to be held if expired.  No payments can be made.", MsgBoxStyle.Information, gBrandName)
                    End If
                End If

                ' Each record's amount and remaining balance are reloaded from the database before
                ' the dialog opens, so the dialog gets current figures rather than the grid's
                ' values.
                If checkedInvoices.Count > 0 Then
                    For Each ir As InvoiceViewerRecord In checkedInvoices
                        'Get Balance
                        Dim dsInv As New DataSet
                        ' Creates a single-element OleDbParameter array holding the invoice ID.
                        Dim Params() As OleDb.OleDbParameter = DirectCast((New ArrayList() From {BuildParam.BuildParam(OleDb.OleDbType.Integer, ir.InvoiceID, "@InvoiceID")}).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
                        Dim sErr As String = ""
                        Globals.DT.ExecuteSPFill("[GetInvoiceAmount]", Params, "INV", dsInv, sErr)
                        ' An error or a missing result table ends the action for all invoices, not
                        ' just this one.
                        If sErr <> "" OrElse dsInv.Tables("INV") Is Nothing Then
                            MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                        ' The table was filled under the name "INV". The lookup by "Inv" still
                        ' finds it because DataSet table lookup ignores case when only one name
                        ' matches. If several rows come back, the last row's values are kept. If
                        ' none come back, the record keeps its earlier values.
                        For Each r As DataRow In dsInv.Tables("Inv").Rows
                            ir.InvoiceAmount = xNullFunctions.decNull(r.Item("Amount"))
                            ir.RemainingBalance = xNullFunctions.decNull(r.Item("RemainingBalance"))
                        Next
                    Next
                End If

                If checkedInvoices.Count > 0 Then
                    If Globals.DT.UseNewAPProcess() Then
                        Dim fIP As frmInvoicePaymentsNewAP
                        ' The entry object is passed to the dialog only when it is present.
                        ' Otherwise the list-only constructor is used.
                        If _invoiceEntry IsNot Nothing Then
                            fIP = New frmInvoicePaymentsNewAP(_invoiceEntry, checkedInvoices)
                        Else
                            fIP = New frmInvoicePaymentsNewAP(checkedInvoices)
                        End If
                        ' OK reloads the invoice list. Abort leaves the list as it is and
                        ' highlights the row whose InvoiceID matches the dialog's
                        ' OffendingInvoiceID.
                        If fIP.ShowDialog = Windows.Forms.DialogResult.OK Then
                            LoadInvoices(True, 0)
                        ElseIf fIP.DialogResult = Windows.Forms.DialogResult.Abort Then
                            'Scroll to the invoice that caused the failure.
                            For Each dgr As DJDataGridViewRow In dgMain.AllRows
                                If CType(dgr.Tag, DataRow).Item("InvoiceID") = fIP.OffendingInvoiceID Then
                                    dgMain.SelectRow(dgr)
                                End If
                            Next
                        End If
                        ' The dialog is disposed in every outcome once its results have been read.
                        fIP.Dispose()
                    Else
                        ' When UseNewAPProcess is False, the payment dialog is built from the
                        ' invoice list alone.
                        Dim fIP As New frmInvoicePayments(checkedInvoices)
                        If fIP.ShowDialog = Windows.Forms.DialogResult.OK Then
                            LoadInvoices(True, 0)
                        ElseIf fIP.DialogResult = Windows.Forms.DialogResult.Abort Then
                            'Scroll to the invoice that caused the failure.
                            For Each dgr As DJDataGridViewRow In dgMain.AllRows
                                If CType(dgr.Tag, DataRow).Item("InvoiceID") = fIP.OffendingInvoiceID Then
                                    dgMain.SelectRow(dgr)
                                End If
                            Next
                        End If
                        fIP.Dispose()
                    End If
                End If
            Catch ex As Exception
                ' Errors shown here are handled at this level and never reach the outer fault log.
                ' The Finally block still records the timing.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Returns the Boolean that the InvoiceIsOKToPay procedure yields when the scalar read
    ''' succeeds. It returns False when the row is Nothing, when the ID is zero or negative, or when
    ''' the read fails.
    ''' </summary>
    Private Function IsValidated(ByRef dgr As DJDataGridViewRow) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {dgr}, False)
        Dim sw = Stopwatch.StartNew
        Try
            If dgr IsNot Nothing Then
                Dim iInvoiceID As Integer = CType(dgr.Tag, DataRow).Item("InvoiceID")

                '0 was the placeholder for the blank entry invoice

                Dim sInvoiceNumber As String = ""
                Dim bInvalid As Boolean = False
                Dim sSql As String = ""
                ' IDs of zero or less are never sent to the database, so such rows always count as
                ' not payable.
                If iInvoiceID > 0 Then
                    ' iInvoiceID is already a positive Integer here, so the default of 1 passed to
                    ' iNull is not used. The ID is written into the SQL text as a number.
                    sSql = "EXEC InvoiceIsOKToPay " & xNullFunctions.iNull(iInvoiceID, 1)
                    ' The scalar result is written into bInvalid only when SelectScalarObject
                    ' reports success.
                    If Globals.DT.SelectScalarObject(sSql, bInvalid, "b", sInvoiceNumber) Then
                        Return bInvalid
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the row is Nothing, when its ID is zero or negative, or when every line
    ''' item has a non-zero expense GL account. It shows a message and returns False on a load error
    ''' or on the first line item that has no account.
    ''' </summary>
    Private Function AreLineItemsValidated(ByRef dgr As DJDataGridViewRow) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {dgr}, False)
        Dim sw = Stopwatch.StartNew
        Try
            If dgr IsNot Nothing Then
                Dim iInvoiceID As Integer = CType(dgr.Tag, DataRow).Item("InvoiceID")
                Dim sInvoiceNumber As String = xNullFunctions.sNull(CType(dgr.Tag, DataRow).Item("InvoiceNumber"))
                '0 was the placeholder for the blank entry invoice

                Dim sError As String = ""
                Dim ds As New DataSet
                Dim sSql As String = ""
                If iInvoiceID > 0 Then
                    sSql = "EXEC LoadInvoiceLineItems " & xNullFunctions.iNull(iInvoiceID, 1)
                    If Not Globals.DT.SelectFill(sSql, "ILI", ds, sError) Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Return False
                    Else
                        ' An invoice with no line items passes this check.
                        For Each dr As DataRow In ds.Tables("ILI").Rows
                            'checked for existing 0 gl account
                            If xNullFunctions.iNull(dr.Item("ExpenseGLAccountID"), 0) = 0 Then
                                MsgBox(String.Format("You can not make the payment until you define an expense GL account for all line items for the invoice '{0}'.", sInvoiceNumber), MsgBoxStyle.Exclamation, gBrandName)
                                Return False
                            End If
                        Next
                    End If
                End If

            End If
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Sets the check column on every row. mbCheckingAll stays True while the cells are written and
    ''' is cleared before the bank balances are refreshed.
    ''' </summary>
    Private Sub bbCheckAll_Click(sender As Object, e As EventArgs) Handles bbCheckAll.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                mbCheckingAll = True
                For Each dgr As DJDataGridViewRow In dgMain.AllRows
                    dgMain.SetCellValue(dgr, colCheck.Index, True)
                Next

                ' Column 0's header tag is set to match the new state of all rows.
                dgMain.SetColHeaderTag(0, True)

                mbCheckingAll = False

                ' Balances are recomputed once, after the loop, and only when the show-balances
                ' toggle is down.
                If bbShowBalances.Down Then
                    GetBankBalances(0)
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
            ' Clears the flag again so that an exception in the loop cannot leave it set.
            mbCheckingAll = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors bbCheckAll_Click but clears the check column. Errors inside it are dropped without a
    ''' message.
    ''' </summary>
    Private Sub bbUnCheckAll_Click(sender As Object, e As EventArgs) Handles bbUncheckAll.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                mbCheckingAll = True
                For Each dgr As DJDataGridViewRow In dgMain.AllRows
                    dgMain.SetCellValue(dgr, colCheck.Index, False)
                Next

                dgMain.SetColHeaderTag(0, False)
                mbCheckingAll = False

                If bbShowBalances.Down Then
                    GetBankBalances(0)
                End If

            Catch
            End Try
            ' Clears the flag here as well in case the empty Catch swallowed an exception part-way
            ' through.
            mbCheckingAll = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reloads the list only when the invoices menu item is checked and no frmAPInvoiceEntry form
    ''' is open.
    ''' </summary>
    Private Sub InvoiceSavedEventHandler()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                If fMain.InvoicesToolStripMenuItem.Checked AndAlso Not Application.OpenForms.OfType(Of APForms.Forms.frmAPInvoiceEntry).Any Then
                    LoadInvoices(False, 0)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the vendor management form for the given vendor. When UseNewAPProcess is True, a new
    ''' form is created on every call and _invoiceEntry must be present.
    ''' </summary>
    Private Sub ViewVendorEventHandler(ByVal VendorID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {VendorID}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                If Globals.DT.UseNewAPProcess() Then
                    If _invoiceEntry IsNot Nothing Then
                        fVM = New AP___Vendor_Management.frmDXMain(_invoiceEntry, VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                    Else
                        ' This exception is caught by the inner Catch below, so the user sees the
                        ' message and no fault is logged.
                        Throw New Exception("Cannot open invoice because the application is unavailable (null).")
                    End If
                Else
                    ' When UseNewAPProcess is False, the existing form is reused unless it is
                    ' Nothing, disposed or disposing. A reused form keeps whatever vendor it
                    ' already showed and ignores VendorID.
                    If fVM Is Nothing Then
                        fVM = New AP___Vendor_Management.frmDXMain(VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                    ElseIf fVM.IsDisposed Then
                        fVM = Nothing
                        fVM = New AP___Vendor_Management.frmDXMain(VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                    ElseIf fVM.Disposing Then
                        fVM = Nothing
                        fVM = New AP___Vendor_Management.frmDXMain(VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                    End If
                End If
                ' Runs in both branches, so an existing form is brought forward rather than opened
                ' a second time.
                fVM.Show()
                fVM.BringToFront()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub


End Class
