' Handles the memorized invoice grid's context menu, filter controls and buttons. The handlers
' remove a recurring entry, toggle whether a recurrence reuses previous amounts, and generate
' invoices from the selected or checked rows. Each grid row carries its data in Tag, and the
' handlers read the client, category, recurrence and invoice IDs from it. After generation, and
' whenever a filter control changes, LoadRecurringInvoices rebuilds the grid; generation also
' replaces the _memorizedInvoices cache first. Every method uses the same logging pattern: Enter
' with its arguments, a stopwatch, Fault plus rethrow on error, and Log of the elapsed time in
' Finally.
Imports Abstracts.AP
Imports APApplicationLayer
Imports APClasses
Imports CDAcha
Imports ControlsLib
Imports CustomControls.Hydra
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Newtonsoft.Json
Imports SharedObjects
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Removes one recurrence from the three-level cache keyed client, then category, then
    ''' recurrence, and prunes parents that become empty so that no client or category maps to an
    ''' empty dictionary. A key missing at any level makes the call a no-op. Example: if client 5
    ''' holds only category 2, and category 2 holds only recurrence 9, removing (5, 2, 9) empties
    ''' and removes category 2, then empties and removes client 5.
    ''' </summary>
    Private Sub RemoveCache(ByVal clientID As Integer, ByVal categoryID As Integer, ByVal recurrenceID As Integer)
        ' Records entry under the "AP.Memorized Invoices" area with the call's arguments; the
        ' matching Log in Finally reports the elapsed milliseconds even when the body throws.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {clientID, categoryID, recurrenceID}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            If _memorizedInvoices.ContainsKey(clientID) Then
                If _memorizedInvoices(clientID).ContainsKey(categoryID) Then
                    If _memorizedInvoices(clientID)(categoryID).ContainsKey(recurrenceID) Then
                        _memorizedInvoices(clientID)(categoryID).Remove(recurrenceID)
                        If _memorizedInvoices(clientID)(categoryID).Count = 0 Then _memorizedInvoices(clientID).Remove(categoryID)
                        If _memorizedInvoices(clientID).Count = 0 Then _memorizedInvoices.Remove(clientID)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Logs the fault and rethrows it with Throw, which keeps the original stack trace, so
            ' callers still see the exception.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on the first selected row, and only after the user confirms.
    ''' </summary>
    Private Sub RemoveFromRecurringListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveFromRecurringListToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            ' The inner Try turns removal failures into a message box, so the outer catch, which
            ' logs and rethrows, sees only errors from outside this block.
            Try
                If dgMain.SelectedRows.Count > 0 Then
                    If MsgBox("Are you sure you want to remove this Memorized Invoice?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Removal") = MsgBoxResult.Yes Then
                        Dim row As DataRow = dgMain.SelectedRows(0).Tag
                        Dim clientID As Integer = iNull(row("ClientID"), 1, True)
                        Dim categoryID As Integer = iNull(row("CategoryID"), 1, True)
                        Dim recurrenceID As Integer = iNull(row("RecurrenceID"), 1, True)

                        ' The stored recurrence is removed before the grid row. If
                        ' RemoveRecurringInvoice throws, the row stays visible and the error
                        ' message is shown.
                        RemoveRecurringInvoice(clientID, categoryID, recurrenceID)
                        dgMain.RemoveRow(dgMain.SelectedRows(0))
                    End If
                End If
            Catch ex As Exception
                MsgBox($"An error occurred while trying to remove Memorized Invoice : {ex.Message}",, "Remove Memorized Invoice")
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub


    ''' <summary>
    ''' Flips UseAmounts on the stored recurrence, relative to its saved value rather than to the
    ''' menu state, and saves it back.
    ''' </summary>
    Private Sub SwitchUserAmounts(ByVal invoiceID As Integer)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {invoiceID}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            ' IDs of 0 or less skip the load and save entirely.
            If invoiceID >= 1 Then
                Dim invoiceEntry As New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, CStr(gUsr.DisplayFL))
                Dim rec As Abstracts.AP.Recurrence.RecurrenceABS = invoiceEntry.Recurrence(invoiceID)
                rec.UseAmounts = Not rec.UseAmounts
                invoiceEntry.SaveRecurrence(rec)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub


    ''' <summary>
    ''' Keeps three copies of the flag in step: the menu check, the saved recurrence and the row's
    ''' UseAmounts cell.
    ''' </summary>
    Private Sub UsePreviousAmountsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsePreviousAmountsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            If dgMain.SelectedRows.Count <> 0 Then
                Try
                    ' The check mark flips before the save. If SwitchUserAmounts throws, the row
                    ' cell keeps its old value, and the next menu Opening resets the check from
                    ' that row.
                    UsePreviousAmountsToolStripMenuItem.Checked = Not UsePreviousAmountsToolStripMenuItem.Checked
                    Dim row As DataRow = dgMain.SelectedRows(0).Tag
                    Dim invoiceID As Integer = iNull(row("InvoiceID"), 0, True)
                    SwitchUserAmounts(invoiceID)
                    ' Runs even when the ID came out as 0 or less and nothing was saved, so the
                    ' row can then differ from the stored recurrence.
                    row("UseAmounts") = UsePreviousAmountsToolStripMenuItem.Checked
                Catch ex As Exception
                    MsgBox($"An error occurred trying to update memorized use previous amounts : {ex.Message}")
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Takes rows as a ParamArray, so a single selected row or an array of checked rows can be
    ''' passed. It asks for a workflow level and then a posting date. Cancelling either dialog
    ''' generates nothing, and the Using block disposes both dialogs on every path.
    ''' </summary>
    Private Sub GenerateInvoices(ParamArray oDataGridViewRows As DataGridViewRow())
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {oDataGridViewRows}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            Using frmStages As New frmSelectWorkFlowLevel,
                  frmDatePosting As New SharedObjects.frmSelectDate("Please select the Invoice/Posting date.")
            Dim sSelectedWorkFlowLevel As String = ""
            Dim dtSelectedPostDateTime As DateTime = Today

            If frmStages.ShowDialog() = DialogResult.OK Then
                sSelectedWorkFlowLevel = frmStages.cboWorkflowLevels.SelectedItem.ToString
                If frmDatePosting.ShowDialog() = DialogResult.OK Then
                    dtSelectedPostDateTime = CType(frmDatePosting, SharedObjects.frmSelectDate).SelectedDate

                    Dim errorMessage As String = ""
                    Dim GenInvCount As Integer = 0
                    Dim GenInvErrorCount As Integer = 0

                    ' Each row is tried on its own. A failure is reported and counted, and the
                    ' loop carries on with the next row.
                    For Each oDataGridViewRow As DataGridViewRow In oDataGridViewRows
                        Dim workflowLevel As String = sSelectedWorkFlowLevel

                        ' DT.UseNewAPProcess chooses how Tag is read. The new path expects a
                        ' DataRow holding InvoiceID and ClientID, while the old path expects an
                        ' APClasses.Invoice.
                        If DT.UseNewAPProcess Then
                            Dim row As DataRow = oDataGridViewRow.Tag
                            Dim invoiceID As Integer = iNull(row("InvoiceID"), 1, True)
                            Dim clientID As Integer = iNull(row("ClientID"), 1, True)

                            If Not GenerateThisInvoice(invoiceID, clientID, workflowLevel, dtSelectedPostDateTime, errorMessage) Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(errorMessage, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GenInvErrorCount += 1
                            End If
                        Else
                            Dim oInvoice As APClasses.Invoice = oDataGridViewRow.Tag
                            If Not GenerateThisInvoiceOLD(oInvoice, workflowLevel, dtSelectedPostDateTime, errorMessage) Then
                                MsgBox("There was an error generating an invoice: " & errorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                                GenInvErrorCount += 1
                            End If
                        End If

                        ' Counts every attempted row, whether it failed or not, so the summary can
                        ' subtract the failures. Example: three rows with one failure give "2 of 3
                        ' invoices have been generated."
                        GenInvCount += 1
                    Next

                    ' This is true whenever at least one row was passed, so an empty call skips
                    ' both the reload and the summary.
                    If GenInvCount > 0 Then
                        ' Reload the recurrence grid so the memorized invoice dates are updated and invoices in workflow no longer show in the grid.
                        ' force the recurring invoices to recalculate because one just moved into workflow
                        _memorizedInvoices = New Dictionary(Of Integer, Dictionary(Of Integer, Dictionary(Of Integer, DataRow)))
                        ' The cache is replaced before the reload so that the rebuild starts from
                        ' an empty dictionary.
                        LoadRecurringInvoices()

                        Dim sBoxMsg As String = GenInvCount - GenInvErrorCount & " of " & GenInvCount & " invoices have been generated."
                        MsgBox(sBoxMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Generate Invoices Complete")
                    End If

                End If
            End If
            End Using

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Generates from the first selected row only; the button handler covers the checked rows.
    ''' </summary>
    Private Sub GenerateInvoiceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GenerateInvoiceToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            If dgMain.SelectedRows.Count > 0 Then
                GenerateInvoices(dgMain.SelectedRows(0))
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Disables every item first and then enables them from the current selection, so nothing stays
    ''' enabled from an earlier opening when no row is selected.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            ViewLineItemsToolStripMenuItem.Enabled = False
            RemoveFromRecurringListToolStripMenuItem.Enabled = False
            UsePreviousAmountsToolStripMenuItem.Enabled = False
            GenerateInvoiceToolStripMenuItem.Enabled = False

            If dgMain.SelectedRows.Count > 0 Then
                ViewLineItemsToolStripMenuItem.Enabled = True
                ' In read-only mode the editing actions stay disabled, while viewing line items
                ' remains available.
                RemoveFromRecurringListToolStripMenuItem.Enabled = Not bReadOnly
                UsePreviousAmountsToolStripMenuItem.Enabled = Not bReadOnly
                GenerateInvoiceToolStripMenuItem.Enabled = Not bReadOnly

                Dim row As DataRow = dgMain.SelectedRows(0).Tag
                ' Sets the check mark from the row's UseAmounts value, so the toggle handler
                ' starts from what the grid shows.
                UsePreviousAmountsToolStripMenuItem.Checked = bNull(row("UseAmounts"), 0, True)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' The date picker is usable only while the checkbox is checked. The grid reloads in both
    ''' directions, which applies or drops the last-used-before filter.
    ''' </summary>
    Private Sub chkLastUsedBefore_CheckedChanged(sender As Object, e As EventArgs) Handles chkLastUsedBefore.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            dpLastUsedBefore.Enabled = chkLastUsedBefore.Checked
            LoadRecurringInvoices()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' The grid reloads when the picker's dropdown closes.
    ''' </summary>
    Private Sub dpLastUsedBefore_CloseUp(sender As Object, e As EventArgs) Handles dpLastUsedBefore.CloseUp
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            LoadRecurringInvoices()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            ' DialogResult is set to Cancel before Close, so a caller using ShowDialog sees
            ' Cancel.
            DialogResult = DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Scans every grid row, not just the selected ones, and collects those whose checkbox in
    ''' column 0 is set.
    ''' </summary>
    Private Sub btnGenerateInvoices_Click(sender As Object, e As EventArgs) Handles btnGenerateInvoices.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            Dim checkedRows As List(Of DataGridViewRow) = New List(Of DataGridViewRow)

            For Each instance As DataGridViewRow In dgMain.AllRows
                If bNull(dgMain.GetCellValue(instance, 0), 0, True) Then
                    checkedRows.Add(instance)
                End If
            Next

            ' With nothing checked, GenerateInvoices is not called, so neither dialog appears.
            If checkedRows.Count > 0 Then
                GenerateInvoices(checkedRows.ToArray())
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

#End Region

End Class
