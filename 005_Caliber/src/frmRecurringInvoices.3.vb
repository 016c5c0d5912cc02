' Handlers on a grid of memorized (recurring) invoices, where each row's Tag holds an Invoice
' object. The context-menu handlers act on the first selected row's Invoice: they show its line
' items in a dialog, clear its recurring flags in the database, toggle UsePrevAmounts, or generate
' an invoice through GenerateThisInvoice. The client, category and last-used-before filters set
' shared fields and rebuild the grid through LoadRecurringInvoices, which most menu actions also
' call afterwards. The shared fields bIsLoading and bReadOnly gate that work. Every handler uses
' the same timing wrapper: log entry, start a stopwatch, log any fault and rethrow it, and log the
' elapsed time in Finally.
Imports System.Reflection
Imports APClasses
Imports AlmeVo

Partial Public Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub ViewLineItemsToolStripMenuItem_Click(sender As Object,
                                                     e As EventArgs) Handles ViewLineItemsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        ' Exit Sub inside the Try still runs the Finally block, so the elapsed time is logged on
        ' every early return as well as on success and on exceptions.
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then

                ' Only the first selected row is used. Its Tag is cast to Invoice with no check,
                ' so every row must carry an Invoice.
                Dim i As Invoice = dgMain.SelectedRows(0).Tag
                Dim dt1 As DataSet = New DataSet
                Dim errMsg As String = ""
                Dim sSQL As String = ""
                Dim frmLI As New frmShowRecurringInvoiceLineItems
                frmLI.dgMain.Rows.Clear()

                ' Line items are loaded lazily. An empty LineItems collection triggers the
                ' stored-procedure load, and each loaded item is cached on the Invoice (see the
                ' Add below), so reopening the dialog takes the Else branch without a database
                ' trip. An invoice that truly has no line items queries again every time.
                If i.LineItems.Count = 0 Then
                    sSQL = "EXEC LoadInvoiceLineItems " & xNullFunctions.iNull(i.InvoiceID, 1, True)
                    Globals.DT.SelectFill(sSQL, "ILI", dt1, errMsg)
                    ' On a load error the dialog is disposed before the early exit and nothing is
                    ' added to the cache, so the next attempt queries again.
                    If errMsg <> "" Then
                        MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                        frmLI.Dispose()
                        Exit Sub
                    End If
                    For Each dr As DataRow In dt1.Tables("ILI").Rows
                        Dim ili As InvoiceLineItem = New InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, dr)
                        ' The row must be added before the LoadCell calls, because LoadCell always
                        ' writes into the grid's last row.
                        frmLI.dgMain.Rows.Add()
                        frmLI.dgMain.Rows(frmLI.dgMain.Rows.Count - 1).Tag = ili
                        With ili
                            LoadCell(frmLI.dgMain, "colCode", .VendorCode)
                            LoadCell(frmLI.dgMain, "colDescription", .Description)
                            LoadCell(frmLI.dgMain, "colLongDescription", .LongDescription)
                            LoadCell(frmLI.dgMain, "colExpenseGLAccount", .ExpenseGLAccountID)
                            ' For example, RecNextAmount 0 and Amount 125.50 shows 125.50, while
                            ' RecNextAmount 80 shows 80. IIf evaluates both arguments and returns
                            ' Object.
                            LoadCell(frmLI.dgMain, "colExtendedPrice", Functions.FormatCurrency(IIf(.RecNextAmount = Decimal.Zero, .Amount, .RecNextAmount), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            LoadCell(frmLI.dgMain, "colCostCenter", .CostCenterID)
                            LoadCell(frmLI.dgMain, "colQuantity", .Quantity)
                            LoadCell(frmLI.dgMain, "colUnitOfMeasure", .UnitOfMeasure)
                            LoadCell(frmLI.dgMain, "colUnitPrice", Functions.FormatCurrency(.UnitPrice, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            LoadCell(frmLI.dgMain, "col1099Item", .Is1099Item)
                            LoadCell(frmLI.dgMain, "colAdjustment", Functions.FormatCurrency(.Adjustment, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            LoadCell(frmLI.dgMain, "colWorkOrderNum", .WorkOrderNumber)
                            LoadCell(frmLI.dgMain, "colVendorCredit", .VendorCredit)
                        End With
                        ' Caching happens only after the row is filled, so an exception in
                        ' LoadCell leaves the item out of LineItems.
                        i.LineItems.Add(ili)
                    Next dr
                Else

                    ' Cached path. The cell list must stay identical to the loading loop above, or
                    ' the two paths will show different columns.
                    For Each ili As InvoiceLineItem In i.LineItems
                        frmLI.dgMain.Rows.Add()
                        frmLI.dgMain.Rows(frmLI.dgMain.Rows.Count - 1).Tag = ili
                        With ili
                            LoadCell(frmLI.dgMain, "colCode", .VendorCode)
                            LoadCell(frmLI.dgMain, "colDescription", .Description)
                            LoadCell(frmLI.dgMain, "colLongDescription", .LongDescription)
                            LoadCell(frmLI.dgMain, "colExpenseGLAccount", .ExpenseGLAccountID)
                            ' Shows RecNextAmount when it is nonzero and falls back to Amount otherwise.
                            LoadCell(frmLI.dgMain, "colExtendedPrice", Functions.FormatCurrency(IIf(.RecNextAmount = Decimal.Zero, .Amount, .RecNextAmount), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            LoadCell(frmLI.dgMain, "colCostCenter", .CostCenterID)
                            LoadCell(frmLI.dgMain, "colQuantity", .Quantity)
                            LoadCell(frmLI.dgMain, "colUnitOfMeasure", .UnitOfMeasure)
                            LoadCell(frmLI.dgMain, "colUnitPrice", Functions.FormatCurrency(.UnitPrice, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            LoadCell(frmLI.dgMain, "col1099Item", .Is1099Item)
                            LoadCell(frmLI.dgMain, "colAdjustment", Functions.FormatCurrency(.Adjustment, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            LoadCell(frmLI.dgMain, "colWorkOrderNum", .WorkOrderNumber)
                            LoadCell(frmLI.dgMain, "colVendorCredit", .VendorCredit)
                        End With
                    Next ili
                End If

                ' Modal dialog. AmountChanged is read after it closes to decide whether the
                ' recurring list needs rebuilding.
                frmLI.ShowDialog()

                If frmLI.AmountChanged Then
                    LoadRecurringInvoices()
                End If
                frmLI.Dispose()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Writes value into the last row of dg, in the column whose Name equals colName. Expense GL
    ''' account and cost center values are treated as IDs and replaced by the text returned from a
    ''' stored procedure. Other columns get the raw value. If no column has that name, nothing is
    ''' written.
    ''' </summary>
    Private Sub LoadCell(ByRef dg As DataGridView,
                         colName As String,
                         value As Object)
        ' LoadCell runs thirteen times per line item, so each item produces thirteen entry and
        ' timing log pairs and up to two database lookups.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {dg, colName, value}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim errMsg As String = ""
            Dim result As String = ""
            ' The caller must have just added the target row. With an empty grid rIdx is -1, and
            ' the write throws once a column matches.
            Dim rIdx As Integer = dg.Rows.Count - 1
            Dim sSQL As String = ""


            For Each col As DataGridViewColumn In dg.Columns
                If col.Name = colName Then
                    If colName = "colExpenseGLAccount" Then
                        sSQL = "EXEC GetAccountName " & xNullFunctions.iNull(value, 1, True)
                        ' A failed lookup leaves the cell blank instead of showing errMsg, so one
                        ' bad account ID does not stop the dialog from filling.
                        If Globals.DT.SelectScalarString(sSQL, result, errMsg) Then
                            dg.Rows(rIdx).Cells(col.Index).Value = result
                        Else
                            dg.Rows(rIdx).Cells(col.Index).Value = ""
                        End If
                    ElseIf colName = "colCostCenter" Then
                        sSQL = "EXEC GetCostCenterName " & xNullFunctions.iNull(value, 1, True)
                        If Globals.DT.SelectScalarString(sSQL, result, errMsg) Then
                            dg.Rows(rIdx).Cells(col.Index).Value = result
                        Else
                            dg.Rows(rIdx).Cells(col.Index).Value = ""
                        End If
                    Else
                        dg.Rows(rIdx).Cells(col.Index).Value = value
                    End If
                    ' Column names are unique within a DataGridView, so the first match is the
                    ' only one.
                    Exit For
                End If
            Next col
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both checked lists. Checking an item in one list selects that filter and clears
    ''' the other, then rebuilds the grid.
    ''' </summary>
    Private Sub clstClients_ItemCheck(sender As Object,
                                      e As ItemCheckEventArgs) Handles clstClients.ItemCheck, clstCategories.ItemCheck
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Set while the lists are being filled from code, so programmatic checks don't each
            ' trigger a reload.
            If bIsLoading Then Exit Sub
            ' sender.name is late-bound and who is an Object, so the comparisons below are string
            ' comparisons at run time.
            Dim who As Object = sender.name
            ' The filters are mutually exclusive: the chosen list's SelectedIndex is stored and
            ' the other index is reset to -1. ItemCheck is raised before the check state changes,
            ' so during the reload CheckedItems still shows the old state.
            If who = "clstClients" Then
                curCIdx = clstClients.SelectedIndex
                curCatIdx = -1
            ElseIf who = "clstCategories" Then
                curCatIdx = clstCategories.SelectedIndex
                curCIdx = -1
            End If
            LoadRecurringInvoices()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub RemoveFromRecurringListToolStripMenuItem_Click(sender As Object,
                                                               e As EventArgs) Handles RemoveFromRecurringListToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            If dgMain.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to remove this Memorized Invoice?", vbQuestion + vbYesNo, "Confirm Removal") = vbYes Then
                    Dim errMsg As String = ""
                    Dim i As Invoice = dgMain.SelectedRows(0).Tag
                    ' The invoice row is not deleted. Recurring, UsePrevAmounts and the category
                    ' ID are zeroed and the modifier is stamped, which drops the invoice from the
                    ' memorized list.
                    sSQL = "UPDATE Invoices SET Recurring = 0, UsePrevAmounts = 0, RecInvCategoryID = 0, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE InvoiceID = " & xNullFunctions.iNull(i.InvoiceID, 1, True)
                    Globals.DT.Update(sSQL, errMsg)
                    ' The grid row is removed only when the update reported no error, so the grid
                    ' stays in step with the database.
                    If errMsg <> "" Then
                        MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                    Else
                        dgMain.RemoveRow(dgMain.SelectedRows(0))
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub UsePreviousAmountsToolStripMenuItem_Click(sender As Object,
                                                          e As EventArgs) Handles UsePreviousAmountsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            If dgMain.SelectedRows.Count > 0 Then
                Dim errMsg As String = ""
                Dim i As Invoice = dgMain.SelectedRows(0).Tag
                ' The menu item's Checked was synced from the invoice when the menu opened, so
                ' flipping it yields the inverse of the stored flag. The new value is written
                ' first. On error it reverts to i.UsePrevAmounts, and on success the Invoice
                ' object is updated to match.
                UsePreviousAmountsToolStripMenuItem.Checked = Not UsePreviousAmountsToolStripMenuItem.Checked
                sSQL = "UPDATE Invoices SET UsePrevAmounts = " & xNullFunctions.bNull(UsePreviousAmountsToolStripMenuItem.Checked, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE InvoiceID = " & xNullFunctions.iNull(i.InvoiceID, 1, True)
                Globals.DT.Update(sSQL, errMsg)
                If errMsg <> "" Then
                    UsePreviousAmountsToolStripMenuItem.Checked = i.UsePrevAmounts
                    MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                Else
                    i.UsePrevAmounts = UsePreviousAmountsToolStripMenuItem.Checked
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub GenerateInvoiceToolStripMenuItem_Click(sender As Object,
                                                       e As EventArgs) Handles GenerateInvoiceToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim i As Invoice = dgMain.SelectedRows(0).Tag
                Dim wfLevel As String = ""
                Dim invDate As Date = Today
                ' Created before the branching, but shown only after the workflow or
                ' previous-amount question has been answered.
                Dim frmDate As New SharedObjects.frmSelectDate("Please select the Invoice/Posting Date")
                Dim bUsePrev As Boolean = False
                ' Invoices set to use previous amounts need a workflow level, and cancelling that
                ' dialog aborts generation. Otherwise the user is asked about using the previous
                ' amount this one time: Yes sets bUsePrev, No continues with bUsePrev False and an
                ' empty wfLevel, and Cancel or closing the box aborts.
                If i.UsePrevAmounts Then
                    'set the work flow level
                    Dim frmWf As New frmSelectWorkFlowLevel
                    If frmWf.ShowDialog() <> DialogResult.OK Then Exit Sub
                    wfLevel = frmWf.cboWorkflowLevels.SelectedItem.ToString
                Else
                    'prompt about the previous amounts
                    Dim msgres As MsgBoxResult = MsgBox("This memorized invoice has been set to not automatically use the previous amount for online payments. " &
                                                        "Do you wish to use the previous amount (" & Functions.FormatCurrency(i.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ") this time?",
                                                        MsgBoxStyle.YesNoCancel)
                    Select Case msgres
                        Case MsgBoxResult.Yes
                            bUsePrev = True
                        Case MsgBoxResult.No
                        Case Else
                            Exit Sub
                    End Select
                End If

                ' Generation happens only when a date is confirmed. invDate's default of Today is
                ' never used for generation.
                If frmDate.ShowDialog() = DialogResult.OK Then
                    invDate = frmDate.SelectedDate
                    Dim msg As String = ""
                    ' The success flag decides which message is shown. On failure the text placed
                    ' in msg is displayed.
                    Dim bGenerated As Boolean = GenerateThisInvoice(i, wfLevel, invDate, bUsePrev, msg)
                    If Not bGenerated Then
                        MsgBox(msg, vbExclamation, AlmeVo.Globals.gBrandName)
                    End If
                    ' The grid is reloaded whether or not generation succeeded, and before the
                    ' success message, so the list is current when the user sees it.
                    LoadRecurringInvoices()
                    If bGenerated Then
                        MsgBox("This invoice has been generated.", vbInformation, "Generate Invoice Complete")
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object,
                                          e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Every item is disabled first, so a menu opened with no selection offers nothing. In
            ' read-only mode only View Line Items is enabled.
            ViewLineItemsToolStripMenuItem.Enabled = False
            RemoveFromRecurringListToolStripMenuItem.Enabled = False
            UsePreviousAmountsToolStripMenuItem.Enabled = False
            GenerateInvoiceToolStripMenuItem.Enabled = False
            If dgMain.SelectedRows.Count > 0 Then
                ViewLineItemsToolStripMenuItem.Enabled = True
                RemoveFromRecurringListToolStripMenuItem.Enabled = Not bReadOnly
                UsePreviousAmountsToolStripMenuItem.Enabled = Not bReadOnly
                GenerateInvoiceToolStripMenuItem.Enabled = Not bReadOnly
                Dim i As Invoice = dgMain.SelectedRows(0).Tag
                ' Syncs the check mark to the selected invoice. The toggle handler depends on this
                ' to flip the stored value rather than a stale one.
                UsePreviousAmountsToolStripMenuItem.Checked = i.UsePrevAmounts
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub chkLastUsedBefore_CheckedChanged(sender As Object,
                                                 e As EventArgs) Handles chkLastUsedBefore.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The date picker is enabled only while the checkbox is ticked, and every tick or
            ' untick rebuilds the grid.
            dpLastUsedBefore.Enabled = chkLastUsedBefore.Checked
            LoadRecurringInvoices()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw ' use "throw" MINUS "ex" to preserve stack trace!
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

End Class
