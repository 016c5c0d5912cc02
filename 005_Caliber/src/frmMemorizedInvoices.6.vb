' Maps a requested workflow level to the one actually applied, based on payment type and whether
' amounts are used, while logging entry, faults and elapsed time.
Imports System.Reflection

Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    Public Function GetWorkflowLevel(ByVal workflowLevel As String, ByVal paymentTypeID As Integer, ByVal useAmounts As Boolean)
        LoggingService.LogMethod(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", workflowLevel, paymentTypeID, useAmounts)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            ' Payment types -1 and -2 with amounts go straight to "Ready to Pay", whatever level
            ' was passed in.
            If (paymentTypeID = -1 Or paymentTypeID = -2) And useAmounts = True Then
                workflowLevel = "Ready to Pay"
            End If

            ' Without amounts, approval-stage levels fall back to "Validated"; "Ready to Pay" with
            ' no amounts becomes "Validated", and unlisted levels pass through unchanged.
            If useAmounts = False Then
                If workflowLevel = "Post to GL" Or workflowLevel = "AP Approved" Or workflowLevel = "Manager Approved" Or workflowLevel = "Board Approved" Or workflowLevel = "Ready to Pay" Then
                    workflowLevel = "Validated"
                End If
            End If

            Return workflowLevel
        Catch ex As Exception
            LoggingService.LogFault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on return and on rethrow, so completion time is always logged.
            stopwatch.Stop()
            LoggingService.LogMethodComplete(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function


End Class
