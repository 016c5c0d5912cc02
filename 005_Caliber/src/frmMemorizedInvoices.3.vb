' Builds recurring-invoice views for a form from two checked lists of clients and categories, and
' opens the line items of a chosen invoice in a dialog. Checked IDs become SQL filter fragments,
' and the recurring invoices that match are loaded into the main grid. Ticking either list reloads
' the grid through LoadRecurringInvoices, and so does closing the line-item dialog after an amount
' changed. A recurrence is removed by a soft delete in the database, followed by a cache update.
' Every method follows the same logging pattern: Enter, a Stopwatch, Fault and rethrow on error,
' and Log in Finally.
Imports DevExpress.Utils.Frames
Imports AlmeVo
Imports QUAVENO.MenuAccessibility
Imports SharedObjects.DJDGBands
Imports SharedObjects.ExtensionMethods

Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Walks clstClients by index and returns the Value of each checked ListItem as an Integer, in
    ''' list order. The result is empty when nothing is checked, and duplicate values are kept.
    ''' </summary>
    Private Function GetCheckedClients() As List(Of Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim r As New List(Of Integer)
            Dim itm As Common_Objects.ListItem

            For x As Integer = 0 To clstClients.Items.Count - 1
                If clstClients.GetItemChecked(x) Then
                    itm = clstClients.Items.Item(x)
                    ' The Value is converted through xNullFunctions.iNull rather than cast, so the
                    ' stored type need not already be Integer.
                    r.Add(xNullFunctions.iNull(itm.Value, 1, True))
                End If
            Next

            Return r
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function

    ''' <summary>
    ''' Same as GetCheckedClients but reads clstCategories, so the result holds category IDs in list
    ''' order and is empty when nothing is checked.
    ''' </summary>
    Private Function GetCheckedCategories() As List(Of Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim r As New List(Of Integer)
            Dim itm As Common_Objects.ListItem

            For x As Integer = 0 To clstCategories.Items.Count - 1
                If clstCategories.GetItemChecked(x) Then
                    itm = clstCategories.Items.Item(x)
                    r.Add(xNullFunctions.iNull(itm.Value, 1, True))
                End If
            Next

            Return r
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function

    ''' <summary>
    ''' Turns the checked clients, checked categories, last-used date and schedule option into one
    ''' WHERE fragment. The fragment is passed as the single argument of LoadAllRecurringInvoices,
    ''' and the result is shown in dgMain.
    ''' </summary>
    Private Sub LoadRecurringInvoicesOLD()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.ClearDG()
            Dim clientCriteria As String = ""
            Dim categoryCriteria As String = ""
            Dim lastUsedBeforeCriteria As String = ""
            Dim scheduleCriteria As String = ""
            Dim ds As DataSet = New DataSet()
            Dim tTS As String = ""
            Dim sSQL As String = ""
            Dim re As APClasses.Invoice
            Dim itm, itmCat As Common_Objects.ListItem

            dgMain.ClearDG()

            ' The first checked client opens a parenthesised group and later ones add OR terms.
            ' For example, checked clients 3 and 7 give " AND (i.ClientID = 3 OR i.ClientID = 7"
            ' before the closing parenthesis is added below.
            For x As Integer = 0 To clstClients.Items.Count - 1
                If clstClients.GetItemChecked(x) Then
                    itm = clstClients.Items.Item(x)

                    If clientCriteria = "" Then
                        clientCriteria = " AND (i.ClientID = " & xNullFunctions.iNull(itm.Value, 1, True)
                    Else
                        clientCriteria &= " OR i.ClientID = " & xNullFunctions.iNull(itm.Value, 1, True)
                    End If
                End If
            Next

            ' The group left open by the loop is closed only here, so the closing parenthesis must
            ' stay outside the loop.
            If clientCriteria <> "" Then
                clientCriteria &= ")"
            Else
                clientCriteria = " AND 1 = 2" ' to prevent an empty dataset from returning all main invoices
            End If

            For x As Integer = 0 To clstCategories.Items.Count - 1
                If clstCategories.GetItemChecked(x) Then
                    itmCat = clstCategories.Items.Item(x)

                    If categoryCriteria = "" Then
                        categoryCriteria = " AND (i.RecInvCategoryID = " & xNullFunctions.iNull(itmCat.Value, 1, True)
                    Else
                        categoryCriteria &= " OR i.RecInvCategoryID = " & xNullFunctions.iNull(itmCat.Value, 1, True)
                    End If

                    ' A category whose raw Value is 0 also matches rows with no category. The term
                    ' goes inside the same group, so checked 0 and 5 give " AND
                    ' (i.RecInvCategoryID = 0 OR i.RecInvCategoryID IS NULL OR i.RecInvCategoryID
                    ' = 5)".
                    If itmCat.Value = 0 Then categoryCriteria &= " OR i.RecInvCategoryID IS NULL"
                End If
            Next

            If categoryCriteria <> "" Then
                categoryCriteria &= ")"
            Else
                categoryCriteria = " AND 1 = 2" ' to prevent an empty dataset from returning all main invoices
            End If

            ' Keeps only invoices whose InvoiceDate is earlier than the picked date, as text
            ' produced by xNullFunctions.dNull.
            If chkLastUsedBefore.Checked Then lastUsedBeforeCriteria = " AND i.InvoiceDate < " & xNullFunctions.dNull(dpLastUsedBefore.Value, 1, True)
            ' ISNULL maps a missing start date to 1/1/2000, so invoices with no start date, or one
            ' on or before that date, always pass. Any other invoice passes only when
            ' dbo.IsTodayInScheduleWindow returns 1.
            If chkSchedule.Checked Then scheduleCriteria = " AND (ISNULL(i.SchStartDate, '1/1/2000') <= '1/1/2000' OR (SELECT dbo.IsTodayInScheduleWindow(i.SchFrequency, i.SchStartDate, i.SchEndType, i.SchEndDate, i.InvoiceDate)) = 1)"

            ' Each fragment starts with " AND", so they can be joined directly. The joined text
            ' goes through sNull as the procedure's one argument.
            sSQL = "EXEC LoadAllRecurringInvoices " & xNullFunctions.sNull(clientCriteria & categoryCriteria & lastUsedBeforeCriteria & scheduleCriteria, 1, True)

            ' Rows are added only when SelectFill returns True. On failure the grid stays empty,
            ' but its properties are still set below.
            If Globals.DT.SelectFill(sSQL, "Inv", ds, tTS) Then
                For Each oRow As DataRow In ds.Tables("Inv").Rows
                    Dim row As New ControlsLib.DJDataGridViewRow()
                    ' Each grid row carries its APClasses.Invoice in Tag, so later handlers can
                    ' reach the invoice object from the selected row.
                    re = New APClasses.Invoice(oRow, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    row.Tag = re

                    ' The first cell is True, followed by client, payee type, payee, description,
                    ' category, total and invoice date. This order must match the grid's column
                    ' order.
                    row.CreateCells(dgMain, True, xNullFunctions.sNull(oRow("ClientName"), 0, True), xNullFunctions.sNull(oRow("PayeeTypeName"), 0, True), xNullFunctions.sNull(oRow("Payee"), 0, True), xNullFunctions.sNull(oRow("RecurringDescription"), 0, True), xNullFunctions.sNull(oRow("Category"), 0, True), xNullFunctions.decNull(oRow("InvoiceTotal"), 0, True, Nothing), CDate(xNullFunctions.dNull(oRow("InvoiceDate"), 0, True)))
                Next
            End If

            dgMain.SetProperties()
            ' A failure while setting the header tag of column 0 is swallowed, so it does not
            ' abort the load.
            Try
                dgMain.SetColHeaderTag(0, True)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the line items of one invoice and fills a new frmShowRecurringInvoiceLineItems grid,
    ''' one row per item, then shows it modally. The invoice list is reloaded only if the dialog
    ''' reports a changed amount.
    ''' </summary>
    Private Sub DisplayLineItems(ByVal invoiceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", New Object() {invoiceID}, False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim d As DataSet = New DataSet()
            Dim tTS As String = ""
            Dim sSQL As String = ""
            Dim i As APClasses.InvoiceLineItem
            Dim itm As APClasses.InvoiceLineItem
            Dim itri As New frmShowRecurringInvoiceLineItems

            sSQL = "EXEC LoadInvoiceLineItems " & xNullFunctions.iNull(invoiceID, 1, True)

            ' On a load failure the error text in tTS is shown and the unused dialog is disposed
            ' before returning.
            If Not Globals.DT.SelectFill(sSQL, "ILI", d, tTS) Then
                MsgBox(String.Format("An error occurred tying to load invoice line items : {0}", tTS))
                itri.Dispose()
                Return
            End If

            For Each oRow As DataRow In d.Tables("ILI").Rows
                i = New APClasses.InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, oRow)

                ' The row must be added before the LoadCell calls, because LoadCell always writes
                ' into the last row of the grid.
                itri.dgMain.Rows.Add()
                itri.dgMain.Rows(itri.dgMain.Rows.Count - 1).Tag = i

                With itri
                    itm = i
                    LoadCell(.dgMain, "colCode", itm.VendorCode)
                    LoadCell(.dgMain, "colDescription", itm.Description)
                    LoadCell(.dgMain, "colLongDescription", itm.LongDescription)
                    ' The account ID is passed as is; LoadCell replaces it with the name returned
                    ' by GetAccountName.
                    LoadCell(.dgMain, "colExpenseGLAccount", itm.ExpenseGLAccountID)
                    ' RecNextAmount is shown unless it is zero, in which case Amount is used. For
                    ' example, Amount 100 with RecNextAmount 0 shows Amount, and RecNextAmount 80
                    ' shows 80. IIf evaluates both branches before choosing.
                    LoadCell(.dgMain, "colExtendedPrice", Functions.FormatCurrency(IIf(itm.RecNextAmount = 0, itm.Amount, itm.RecNextAmount), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                    ' The cost center ID is likewise resolved to a name inside LoadCell.
                    LoadCell(.dgMain, "colCostCenter", itm.CostCenterID)
                    LoadCell(.dgMain, "colQuantity", itm.Quantity)
                    LoadCell(.dgMain, "colUnitOfMeasure", itm.UnitOfMeasure)
                    LoadCell(.dgMain, "colUnitPrice", Functions.FormatCurrency(itm.UnitPrice, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                    LoadCell(.dgMain, "col1099Item", itm.Is1099Item)
                    LoadCell(.dgMain, "colAdjustment", Functions.FormatCurrency(itm.Adjustment, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                    LoadCell(.dgMain, "colWorkOrderNum", itm.WorkOrderNumber)
                    LoadCell(.dgMain, "colVendorCredit", itm.VendorCredit)
                End With

                itm = Nothing
            Next

            itri.ShowDialog()

            ' The reload happens before the dialog is disposed, and only when the dialog set
            ' AmountChanged.
            If itri.AmountChanged Then LoadRecurringInvoices()
            itri.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Uses only the first selected row and does nothing when no row is selected. It expects that
    ''' row's Tag to be a DataRow with an InvoiceID column.
    ''' </summary>
    Private Sub ViewLineItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewLineItemsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim invID As Integer
            If dgMain.SelectedRows.Count = 0 Then Exit Sub
            invID = xNullFunctions.iNull(CType(dgMain.SelectedRows(0).Tag, DataRow)("InvoiceID"), 1, True)
            DisplayLineItems(invID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the column named colName and sets that column's cell in the grid's last row, so a row
    ''' must already be added. If no column has that name, nothing is written.
    ''' </summary>
    Private Sub LoadCell(ByRef dg As DataGridView, ByVal colName As String, ByVal value As Object)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", New Object() {dg, colName, value}, False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sS As String = ""
            Dim tTS As String = ""
            Dim rC As Integer = dg.Rows.Count - 1
            Dim sSQL As String = ""

            For Each oCol As DataGridViewColumn In dg.Columns
                If oCol.Name = colName Then
                    ' For the GL account and cost center columns, the ID is looked up with a
                    ' stored procedure. The cell takes tTS when SelectScalarString returns True,
                    ' and an empty string otherwise.
                    If colName = "colExpenseGLAccount" Then
                        sSQL = "EXEC GetAccountName " & xNullFunctions.iNull(value, 1, True)
                        If Globals.DT.SelectScalarString(sSQL, tTS, sS) Then
                            dg.Rows(rC).Cells(oCol.Index).Value = tTS
                        Else
                            dg.Rows(rC).Cells(oCol.Index).Value = ""
                        End If
                    ElseIf colName = "colCostCenter" Then
                        sSQL = "EXEC GetCostCenterName " & xNullFunctions.iNull(value, 1, True)
                        If Globals.DT.SelectScalarString(sSQL, tTS, sS) Then
                            dg.Rows(rC).Cells(oCol.Index).Value = tTS
                        Else
                            dg.Rows(rC).Cells(oCol.Index).Value = ""
                        End If
                    Else
                        dg.Rows(rC).Cells(oCol.Index).Value = value
                    End If

                    ' Column names are unique, so the search stops at the first match.
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Handles ItemCheck for both lists and is ignored while bIsLoading is set. In WinForms,
    ''' ItemCheck fires before the checked state changes, so GetItemChecked during this event still
    ''' reports the previous state.
    ''' </summary>
    Private Sub clstClients_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstCategories.ItemCheck, clstClients.ItemCheck
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If Not bIsLoading Then
                ' sender.name is late-bound and matched against the control names. The list that
                ' fired keeps its selected index, and the other list's index is reset to -1.
                Select Case sender.name
                    Case "clstClients"
                        curCIdx = clstClients.SelectedIndex
                        curCatIdx = -1
                    Case "clstCategories"
                        curCatIdx = clstCategories.SelectedIndex
                        curCIdx = -1
                End Select

                LoadRecurringInvoices()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Soft-deletes a recurrence by setting IsDeleted and stamping LastModified and ModifiedBy with
    ''' the current user, then drops it from the cache with RemoveCache.
    ''' </summary>
    Private Sub RemoveRecurringInvoice(ByVal clientID As Integer, ByVal categoryID As Integer, ByVal recurrenceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Memorized Invoices", New Object() {clientID, categoryID, recurrenceID}, False)
        Dim lMethodTimeLoggerTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            Dim sT As String = ""

            sSQL = "UPDATE [Recurrence] SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE RecurrenceID = " & recurrenceID

            Globals.DT.Update(sSQL, sT)

            ' Update reports failure through sT, so any non-blank sT is raised as an exception. In
            ' that case RemoveCache is skipped, and the cache stays in step with the database.
            If Not String.IsNullOrWhiteSpace(sT) Then Throw New Exception(sT)

            RemoveCache(clientID, categoryID, recurrenceID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            lMethodTimeLoggerTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, lMethodTimeLoggerTimer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

End Class
