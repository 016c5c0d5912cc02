' Grid event handlers for the send-letter form, each wrapped in a timing-logger scope that records
' any exception as a fault and rethrows it. When row-selection mode is on, a selection change
' copies the grid's selected rows into the checkbox column, with mbManualChecking as a guard. The
' report button hides the first column while it builds and shows a grid report, then shows that
' column again.
Imports CommonClasses
Imports Alerts
Imports Notes
Imports Reports
Imports CaliberData
Imports AlmeVo
Imports ControlsLib
Imports CaliberPrinting
Imports System.Reflection
Imports ReportGenUtility


Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "DataGrid Events"

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        Using LoggingService.MethodTimeLogger.TimeThisMethod(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter")
            Try
                ' The flag stays True during the rewrite below, so a call that arrives during it
                ' exits at once and does not redo the work.
                If mbManualChecking Then Exit Sub

                If mbUseSelectedRows Then
                    mbManualChecking = True
                    ' Clearing every row before checking the selected ones makes the checkboxes
                    ' match the selection exactly; for example, selecting rows 2 and 5 leaves only
                    ' those two checked, and rows checked earlier become unchecked.
                    For Each r As DataGridViewRow In dgMain.Rows
                        r.Cells(colSelect.Name).Value = False
                    Next

                    For Each r As DataGridViewRow In dgMain.SelectedRows
                        r.Cells(colSelect.Name).Value = True
                    Next
                End If

                ' Runs whether or not selection mode is on.
                mbManualChecking = False

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                ' A bare Throw passes the original exception and stack trace on to the caller
                ' after logging.
                Throw
            End Try
        End Using
    End Sub
    Private Sub pbBatchHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbBatchHelp.Click
        Using LoggingService.MethodTimeLogger.TimeThisMethod(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter")
            Try
                ToolTips.ToolTipFunctions.GetNaviToolTip(pbBatchHelp)

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    Public Delegate Sub DEL_SetDGColumnReadOnly(ByVal dg As DataGridView, ByVal col As DataGridViewColumn, ByVal bVisible As Boolean)

    Private Sub SimpleButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Using LoggingService.MethodTimeLogger.TimeThisMethod(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter")
            Try
                Try
                    ' Column 0 is hidden so the report built from the grid leaves it out; the
                    ' Finally block shows it again even when the report fails or throws.
                    dgMain.Columns(0).Visible = False
                    Dim DGR As New DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "Send Letter Report", "", 0)
                    Dim sError As String = ""
                    ' On failure RunReport returns False and fills sError, and that text is shown
                    ' to the user instead of the viewer.
                    If DGR.RunReport(sError) Then
                        ReportGenUtility.Functions.ShowReportViewer(DGR, False)
                    Else
                        MsgBox(sError, vbInformation, gBrandName)
                    End If
                Catch ex As Exception
                    ' Rethrows so the outer handler logs the fault after the Finally block has
                    ' restored the column.
                    Throw
                Finally
                    dgMain.Columns(0).Visible = True
                End Try
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

#End Region

End Class
