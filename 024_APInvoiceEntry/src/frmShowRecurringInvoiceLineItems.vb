''' <summary>
''' Event handlers for a form that shows recurring invoice line items in the grid dgMain. Every
''' handler logs its entry, times itself with a stopwatch, logs and rethrows any exception, and logs
''' the elapsed milliseconds under the same category. Only the first Activated event clears the
''' grid's selection and sizes its columns; each Paint event draws a gradient background.
''' </summary>
Public Class frmShowRecurringInvoiceLineItems

    Private Sub dgMain_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgMain.DataError
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the original exception with its stack trace after the fault is
            ' logged.
            Throw
        Finally
            ' Finally runs both on success and after the rethrow, so the elapsed time is logged
            ' either way.
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Starts True so the first activation does the grid setup; later activations leave the user's
    ''' selection and column widths untouched.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private Sub frmShowRecurringInvoiceLineItems_Activated(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            If bIsFirst Then
                ' Reset before the grid calls, so the setup is never retried even if one of them
                ' throws.
                bIsFirst = False
                dgMain.ClearSelection()
                dgMain.AutoResizeColumns()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmShowRecurringInvoiceLineItems_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Fills the whole client rectangle again on every repaint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
