' Draws markers in the two side panels beside the ledger grid: a bracket linking the selected
' transaction to its related reversal or original, and, in the right panel only, a dark red
' asterisk beside each delinquent transaction. Both drawings find each row's pixel position from
' its index in ARTCollection, the grid's row height, the count of rows hidden by RowVisibility,
' and the grid's TopRowIndex. The code indexes ARTCollection by the grid's selected row handle,
' and indexes RowVisibility by collection index. Scrolling raises TopRowChanged, which repaints
' both panels so the markers follow the grid. Each handler records its entry and elapsed time, and
' it logs and rethrows any exception.
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Delegate types for the form's grid, label and window operations; each signature fixes what a
    ''' caller must pass, such as the grid and DataTable for the data-source setter.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGMain()
    Private Delegate Sub DEL_ClearDGSelection()
    Private Delegate Sub DEL_Close()
    Private Delegate Sub DEL_RefreshMe()
    Private Delegate Sub DEL_SetDGColumnWidths(ByVal dg As DevExpress.XtraGrid.GridControl)
    Private Delegate Sub DEL_SetDGDataSource(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dt As DataTable)
    Private Delegate Sub DEL_SetlblTodaysBalanceText(ByVal sText As String, ByVal bVisible As Boolean)
    Private Delegate Sub DEL_ShowFrmEdit()
    Private Delegate Sub DEL_ShowFrmView()

#Region " Top Panel Indicator Line "
    ''' <summary>
    ''' Both panels share this paint handler. The sender decides which way the bracket's ticks point
    ''' and whether asterisks are drawn.
    ''' </summary>
    Private Sub pnlLeft_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlRight.Paint, pnlLeft.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
            If gvmain.SelectedRowsCount > 0 Then
                Dim OriginalART As Common_Objects.ARTransaction = Nothing
                Try
                    ' The selected row handle is used directly as a collection index. A failed
                    ' lookup is swallowed and leaves OriginalART as Nothing.
                    OriginalART = ARTCollection(gvmain.GetSelectedRows(0))
                Catch ex As Exception

                End Try

                ' Without a selected transaction the indicator is skipped and painting goes on to
                ' the delinquency asterisks.
                If OriginalART Is Nothing Then GoTo DrawAsterisks
                Dim RelatedART As Common_Objects.ARTransaction = Nothing

                Dim SelectedRowIndex As Integer = gvmain.GetSelectedRows(0)
                Dim RelatedRowIndex As Integer
                Dim bUseOtherRowIndex As Boolean = False
                ' The pen is rebuilt on every paint so it takes the grid's current ForeColor.
                ' Disposing the previous pen first releases its GDI resources.
                If mIndicatorLineColor IsNot Nothing Then mIndicatorLineColor.Dispose()
                mIndicatorLineColor = New Pen(dgMain.ForeColor, 2)
                ' The three cases are checked in order: ReversalID first, then Reversed, then
                ' PartialCreditReversal. Within a case the first match wins through Exit For. If
                ' nothing matches, bUseOtherRowIndex stays False and no bracket is drawn.
                If OriginalART.ReversalID > 0 Then
                    'Find original art and mark it and highlight the row.
                    For Each art As Common_Objects.ARTransaction In ARTCollection
                        If art.ID = OriginalART.ReversalID Then
                            RelatedART = art
                            RelatedRowIndex = ARTCollection.IndexOf(art)
                            bUseOtherRowIndex = True
                            Exit For
                        End If
                    Next
                ElseIf OriginalART.Reversed Then
                    'Find art whose Reversal ID is this art's id
                    For Each art As Common_Objects.ARTransaction In ARTCollection
                        If art.ReversalID = OriginalART.ID Then
                            RelatedART = art
                            RelatedRowIndex = ARTCollection.IndexOf(art)
                            bUseOtherRowIndex = True
                            Exit For
                        End If
                    Next
                ElseIf OriginalART.PartialCreditReversal Then
                    'Find original art and mark it and highlight the row.
                    For Each art As Common_Objects.ARTransaction In ARTCollection
                        If art.ID = OriginalART.PartialReversalID Then
                            RelatedART = art
                            RelatedRowIndex = ARTCollection.IndexOf(art)
                            bUseOtherRowIndex = True
                            Exit For
                        End If
                    Next
                End If

                'Variables for position of selected line
                Dim nLeftStartL As Integer = 5 'from left side of panel
                Dim nLeftEndL As Integer = 12 'from left side of panel
                ' On the right panel the vertical stroke sits at x=7 and its ticks run left to
                ' x=0. On the left panel it sits at x=5 with ticks out to x=12.
                If sender Is pnlRight Then
                    nLeftStartL = 7 'from right side of panel
                    nLeftEndL = 0 'from right side of panel
                End If

                Dim nOriginalARTRowId As Integer = 0
                Dim nRelatedARTRowId As Integer = 0

                Dim nOriginalARTHiddenRows As Integer = 0
                Dim nRelatedARTHiddenRows As Integer = 0
                ' Rows that RowVisibility marks hidden before each transaction are counted so they
                ' can be subtracted from its position. Example: if the original is at index 5 and
                ' rows 1 and 2 are hidden, it displays as the fourth row.
                For i As Integer = 0 To Math.Max(ARTCollection.IndexOf(OriginalART), ARTCollection.IndexOf(RelatedART))
                    If RowVisibility.Item(i) = False Then
                        If i < ARTCollection.IndexOf(OriginalART) Then nOriginalARTHiddenRows += 1
                        If i < ARTCollection.IndexOf(RelatedART) Then nRelatedARTHiddenRows += 1
                    End If
                Next
                If bUseOtherRowIndex And OriginalART IsNot Nothing And RelatedART IsNot Nothing Then

                    ' The row pitch is RowHeight+1. With RowHeight 19 (pitch 20), index 3 and no
                    ' hidden rows, the original's Y is (3+1)*20 = 80. Because hidden rows never
                    ' outnumber earlier rows, this value is always at least one pitch.
                    nOriginalARTRowId = (ARTCollection.IndexOf(OriginalART) + 1) * (gvmain.RowHeight + 1) - nOriginalARTHiddenRows * (gvmain.RowHeight + 1)
                    nRelatedARTRowId = (ARTCollection.IndexOf(RelatedART) + 1) * (gvmain.RowHeight + 1) - nRelatedARTHiddenRows * (gvmain.RowHeight + 1)

                    ' Adding half a pitch reaches the row's middle, and subtracting TopRowIndex
                    ' pitches removes the scrolled-off rows. Continuing the example, 80+10 = 90,
                    ' or 50 when TopRowIndex is 2. With an odd pitch the half is fractional, and
                    ' the sum is rounded when it is assigned to Integer.
                    Dim nLineSTART As Integer = nOriginalARTRowId + 0 + ((gvmain.RowHeight + 1) / 2) - (gvmain.TopRowIndex * (gvmain.RowHeight + 1))
                    Dim nLineEND As Integer = nRelatedARTRowId + 0 + ((gvmain.RowHeight + 1) / 2) - (gvmain.TopRowIndex * (gvmain.RowHeight + 1))
                    ' A midpoint outside the panel's height zeroes that row's Y. The branches
                    ' below read zero as "off-screen", which cannot be confused with a real Y
                    ' because a real Y is at least one pitch.
                    If nLineSTART < 0 OrElse nLineSTART > pnlLeft.Height Then nOriginalARTRowId = 0
                    If nLineEND < 0 OrElse nLineEND > pnlLeft.Height Then nRelatedARTRowId = 0
                    ' When both rows are visible, a vertical stroke joins their midpoints and a
                    ' tick marks each row.
                    If nOriginalARTRowId > 0 And nRelatedARTRowId > 0 Then
                        'Line is on top of visible area
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineSTART, nLeftStartL, nLineEND)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineSTART, nLeftEndL, nLineSTART)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineEND, nLeftEndL, nLineEND)
                    ElseIf nOriginalARTRowId = 0 And nRelatedARTRowId = 0 Then '' shows only square
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, 0, nLeftStartL, pnlLeft.Height)
                        e.Graphics.DrawLine(mIndicatorLineColor, 4, 0, 0, 4)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, 0, 9, 4)
                        e.Graphics.DrawLine(mIndicatorLineColor, 4, pnlLeft.Height - 3, 0, pnlLeft.Height - 7)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, pnlLeft.Height - 3, 9, pnlLeft.Height - 7)
                    ElseIf nRelatedARTRowId = 0 And SelectedRowIndex > RelatedRowIndex Then
                        'Line is on lower part of square and top part of arrow
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineSTART, nLeftStartL, 0)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineSTART, nLeftEndL, nLineSTART)
                        '(Draw half arrow)()
                        e.Graphics.DrawLine(mIndicatorLineColor, 4, 0, 0, 4)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, 0, 9, 4)
                    ElseIf nRelatedARTRowId = 0 And SelectedRowIndex < RelatedRowIndex Then
                        'Line draw on bottom semicircle
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineSTART, nLeftStartL, pnlLeft.Height - 3) 'START (----)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineSTART, nLeftEndL, nLineSTART) 'END   (--------->)
                        '(Draw half arrow)()
                        e.Graphics.DrawLine(mIndicatorLineColor, 4, pnlLeft.Height - 3, 0, pnlLeft.Height - 7)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, pnlLeft.Height - 3, 9, pnlLeft.Height - 7)
                    ElseIf nOriginalARTRowId = 0 And SelectedRowIndex > RelatedRowIndex Then
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineEND, nLeftStartL, pnlLeft.Height - 3)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineEND, nLeftEndL, nLineEND)
                        '(Draw half arrow)()
                        e.Graphics.DrawLine(mIndicatorLineColor, 4, pnlLeft.Height - 3, 0, pnlLeft.Height - 7)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, pnlLeft.Height - 3, 9, pnlLeft.Height - 7)
                    ElseIf nOriginalARTRowId = 0 And SelectedRowIndex < RelatedRowIndex Then
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineEND, nLeftStartL, 0)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, nLineEND, nLeftEndL, nLineEND)
                        '(Draw half arrow)()
                        e.Graphics.DrawLine(mIndicatorLineColor, 4, 0, 0, 4)
                        e.Graphics.DrawLine(mIndicatorLineColor, nLeftStartL, 0, 9, 4)
                    End If
                End If
            End If
' Reached either by falling through or by the GoTo, so asterisks are painted whether or not a
' transaction is selected.
DrawAsterisks:
            If sender Is pnlRight Then
                ' Asterisks appear only on the right panel, and only when the source table has
                ' rows.
                If SourceDT IsNot Nothing AndAlso SourceDT.Rows.Count > 0 Then
                    Dim nHiddenRows As Integer = 0
                    For Each art As Common_Objects.ARTransaction In Me.ARTCollection
                        ' Hidden rows are counted as the loop advances, so each delinquent row's Y
                        ' subtracts only the rows hidden before it. The Y uses the same formula as
                        ' the bracket, and DrawString places the top of the text there at x=1.
                        If RowVisibility.Item(ARTCollection.IndexOf(art)) = False Then
                            nHiddenRows += 1
                            Continue For
                        End If
                        If art.Delinquent Then
                            Dim asteriskY As Integer = (ARTCollection.IndexOf(art) + 1 - nHiddenRows) * (gvmain.RowHeight + 1)
                            asteriskY = asteriskY + ((gvmain.RowHeight + 1) / 2) - (gvmain.TopRowIndex * (gvmain.RowHeight + 1))
                            e.Graphics.DrawString("*", lblAsterisk.Font, Brushes.DarkRed, 1.0F, asteriskY)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' The failure is logged and then rethrown so the caller still sees it. The Finally
            ' block records elapsed time on both success and failure.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
#End Region

#Region " Row height changed event"
    ''' <summary>
    ''' Every marker's Y depends on TopRowIndex. Invalidate marks both panels dirty, and Update
    ''' forces them to repaint at once, so the markers move in step with the grid as it scrolls.
    ''' </summary>
    Private Sub gvmain_TopRowChanged(ByVal sender As Object, e As EventArgs) Handles gvmain.TopRowChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
            pnlLeft.Invalidate()
            pnlRight.Invalidate()
            pnlLeft.Update()
            pnlRight.Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
#End Region

#Region " Printing "
    ''' <summary>
    ''' Uses the same enter, fault and elapsed-time logging wrapper as the paint handlers, under the
    ''' same category name.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Shares that wrapper, so any exception raised here is logged through Fault and then rethrown
    ''' to the caller.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

End Class
