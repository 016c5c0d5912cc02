''' <summary>
''' LoadForm records its entry, times its body with a stopwatch, logs any exception as a fault
''' before rethrowing it, and in every case logs the elapsed milliseconds under the same dashboard
''' label.
''' </summary>
Public Class frmOutstandingCharges

    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Corporate Accounting Dashboard.Outstanding Charges", False)
        Dim stw = System.Diagnostics.Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)

            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Outstanding Charges")
        End Try
    End Sub
End Class
