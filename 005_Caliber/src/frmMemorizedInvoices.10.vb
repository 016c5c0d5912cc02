' Removes the memorized invoices the user has checked in dgMain, after a yes/no confirmation. Each
' checked row's client, category and recurrence IDs go to RemoveRecurringInvoice, and then the row
' is dropped from the grid. Both handlers share one wrapper: they log entry, time the body with a
' stopwatch, log any escaping exception through Fault and rethrow it, and log the elapsed
' milliseconds in Finally.
Imports System.Reflection
Imports AlmeVo.xNullFunctions

Partial Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub DjButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DjButton1.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Checked rows are gathered first, so rows are removed only after the walk over
            ' AllRows has finished and not while it is running.
            Dim checkedList As New ArrayList
            For Each row As DataGridViewRow In dgMain.AllRows
                If dgMain.GetCellValue(row, 0) Then checkedList.Add(row)
            Next

            ' Removal errors are caught here and shown to the user, so they never reach the outer
            ' Fault log or rethrow.
            Try
                If checkedList.Count > 0 Then
                    If MsgBox("Are you sure you want to remove these checked Memorized Invoices?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Removal") = MsgBoxResult.Yes Then
                        For Each checked As DataGridViewRow In checkedList
                            Dim dr As DataRow = checked.Tag
                            Dim ClientID As Integer = iNull(dr.Item("ClientID"), 1, True)
                            Dim CategoryID As Integer = iNull(dr.Item("CategoryID"), 1, True)
                            Dim RecurrenceID As Integer = iNull(dr.Item("RecurrenceID"), 1, True)
                            RemoveRecurringInvoice(ClientID, CategoryID, RecurrenceID)

                            ' The grid row goes only after RemoveRecurringInvoice returns; if it
                            ' throws, the loop stops and this and any later checked rows stay in
                            ' the grid.
                            dgMain.RemoveRow(checked)
                        Next
                    End If
                End If
            Catch ex As Exception
                MsgBox($"An error occurred while trying to remove Memorized Invoice : {ex.Message}", vbOKOnly, "Remove Memorized Invoice")
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub dgMain_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub
End Class
