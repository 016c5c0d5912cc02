' Ties the background workers for loading, logging, report printing and print preparation to one
' shared status form: each completion closes it, and a user cancel stops whichever workers are
' busy. It also finds the client, group and unit for an architectural item, sizes grid columns,
' enables buttons by selection, and runs bulk-print mode, where a print column is shown first,
' printable rows are shaded green and clicking the print cell flips its flag.
Imports System.ComponentModel
Imports Caliber.Common_Objects
Imports Caliber.PrintingHelpers
Imports CaliberData
Imports CommonObjects
Imports Delinquency.Code
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports ThirdPartyPrinting

Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Declared here without a value, so the cancel handler checks it for Nothing before use.
    ''' </summary>
    Private WithEvents bwPrepPrinting As BackgroundWorker

    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        fStatus.Close()
    End Sub

    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled
        ' The flag is set before the workers are told to stop; CancelAsync only asks a worker to
        ' stop, and each worker must check CancellationPending itself.
        bLoadCancelled = True
        If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
            bwLoad.CancelAsync()
        End If

        If bwPrepPrinting IsNot Nothing AndAlso bwPrepPrinting.IsBusy Then
            bwPrepPrinting.CancelAsync()
            ' Print preparation also needs CancelOperation on cppe, besides the worker's own
            ' cancel request.
            cppe.CancelOperation()
        End If

        If bwReport IsNot Nothing AndAlso bwReport.IsBusy Then
            bwReport.CancelAsync()
        End If
    End Sub

    Private Sub bwLog_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLog.DoWork
        RunReportWeb()
    End Sub

    Private Sub bwLog_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLog.ProgressChanged
        ' The worker's UserState text becomes the status message, with a wait notice added below
        ' it.
        fStatus.lblMessage.Text = e.UserState & vbCrLf & vbCrLf & "Please wait..."
    End Sub

    Private Sub bwReport_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwReport.ProgressChanged
        fStatus.lblMessage.Text = e.UserState & vbCrLf & vbCrLf & "Please wait..."
    End Sub

    ''' <summary>
    ''' This one handler serves the completion of both the log and the report workers.
    ''' </summary>
    Private Sub bwReport_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLog.RunWorkerCompleted, bwReport.RunWorkerCompleted
        fStatus.Close()
    End Sub

    Private Sub bwReport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwReport.DoWork
        PrintReport()
    End Sub

    ''' <summary>
    ''' The outputs are cleared first. Client and group come from the current selection in gCore
    ''' when it has one, otherwise from the item's IDs. The unit is always looked up by the item's
    ''' ID.
    ''' </summary>
    Private Sub GetHierarchyObjects(ai As ArchitecturalItem, ByRef u As Common_Objects.Unit, ByRef uaID As Integer, ByRef g As [Group], ByRef c As Client)
        u = Nothing
        g = Nothing
        c = Nothing

        If gCore.CurrentClient IsNot Nothing Then
            c = gCore.CurrentClientFull
        Else
            c = gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, ai.ClientID)
        End If

        If gCore.CurrentGroup IsNot Nothing Then
            g = gCore.CurrentGroup
        Else
            g = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, ai.GroupID)
        End If

        u = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Units, ai.UnitID)

        uaID = ai.UnitAccountID
    End Sub

    Private Sub AdjustColumnBestFit()
        Dim totalColWidth As Integer = 0
        ' Each visible column gets one extra pixel when vertical lines are shown. For example,
        ' best widths of 100, 80 and 60 give a total of 243.
        Dim sepVert As Integer = If(gvMain.OptionsView.ShowVerticalLines <> DefaultBoolean.False, 1, 0)
        For Each col As GridColumn In gvMain.VisibleColumns
            totalColWidth += col.GetBestWidth + sepVert
        Next
        ' Columns stretch only when the view is wider than the sum; otherwise they keep their best
        ' widths and the grid scrolls.
        gvMain.OptionsView.ColumnAutoWidth = gvMain.ViewRect.Width > totalColWidth
    End Sub

    Private Sub EnableDisableButtons()
        ' Edit and Delete are enabled only when exactly one row is selected.
        tsbEdit.Enabled = gvMain.GetSelectedRows.Count > 0 And gvMain.GetSelectedRows.Count < 2
        tsbDelete.Enabled = gvMain.GetSelectedRows.Count > 0 And gvMain.GetSelectedRows.Count < 2
    End Sub

    Private Sub tsbBulkPrint_DownChanged(sender As Object, e As ItemClickEventArgs) Handles tsbBulkPrint.DownChanged
        ' Copies the toolbar toggle's state to the menu check item, whose CheckedChanged handler
        ' then applies the mode.
        bbiBulkPrintMode.Checked = tsbBulkPrint.Down
    End Sub

    Private Sub bbiBulkPrintMode_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles bbiBulkPrintMode.CheckedChanged
        Try
            If vs Is Nothing Then Exit Sub
            vs.BulkPrintMode = bbiBulkPrintMode.Checked

            ' The grid guards stop the column lookups from running before any columns exist; any
            ' exception is ignored.
            If gvMain Is Nothing Then Exit Sub
            If gvMain.Columns.Count = 0 Then Exit Sub

            gvMain.Columns("colPrint").Visible = vs.BulkPrintMode
            ' In bulk mode the print column is moved to the first position.
            If vs.BulkPrintMode Then gvMain.Columns("colPrint").VisibleIndex = 0
            gvMain.RefreshData()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub gvMain_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvMain.RowStyle
        Try
            If vs.BulkPrintMode Then
                ' Row handle -1 is skipped. Only rows whose canprint field is true are shaded,
                ' with a vertical gradient from green to the row's original color.
                If e.RowHandle <> -1 AndAlso gvMain.GetDataRow(e.RowHandle)("canprint") Then
                    e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                    e.HighPriority = True
                    e.Appearance.BackColor2 = e.Appearance.BackColor
                    e.Appearance.BackColor = Color.ForestGreen
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub gvMain_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles gvMain.RowCellClick
        Try
            If e.Column Is gvMain.Columns("colPrint") Then
                ' Flips the row's boolean colPrint value each time that cell is clicked.
                gvMain.GetDataRow(e.RowHandle)("colPrint") = Not (gvMain.GetDataRow(e.RowHandle)("colPrint"))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bbiRunBulkPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRunBulkPrint.ItemClick
        RunBulkPrint()
    End Sub

End Class
