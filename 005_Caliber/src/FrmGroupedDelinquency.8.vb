' The code runs the close action of a form that groups delinquencies, and fits grid column widths
' to the data. Each method is wrapped the same way: entry is logged, a Stopwatch runs, faults are
' logged and rethrown, and the elapsed time is logged in Finally under the same category string.
' The close button sets each delinquency in mARDelinquencies to Inactive, saves it, and records in
' mChanged that data changed. SetProperties turns column auto width off, best-fits the columns,
' adds up their widths, and turns auto width back on only when the data is narrower than the view.
' Its helpers move grid access onto the form's thread through Invoke, and a comparer orders
' delinquency actions newest first.
Imports Delinquency
Imports AlmeVo.enums
Imports AlmeVo

Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Members"
    ' Collections

#End Region



#Region "Events"
    ''' <summary>
    ''' Allow users to close all selected delinquencies attached to this grouped delinquency item
    ''' </summary>
    Private Sub btnCloseDelinquencies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseDelinquencies.Click
        ' The argument array passes the sender and event args to the timing logger along with the
        ' category string shared by every method here.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strError As String

            ' Each item is marked Inactive, then saved, one at a time. On the first failed save
            ' the loop stops: items saved earlier stay closed, the failed item gets its old status
            ' back, later items are not touched, and mChanged is set only if an earlier item was
            ' saved. An empty list saves nothing but still sets mChanged.
            If MsgBox("This action will have the result of closing all attached delinquency items.", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                ' The loop runs only after the user answers Yes; choosing No leaves every status
                ' and mChanged as they were.
                For Each objDelinquency As Delinquency.Delinquency In Me.mARDelinquencies
                    ' The old status is kept so that a failed save can put it back, and the
                    ' in-memory object then still matches what was last stored.
                    Dim eOldStatus As DelinquencyStatuses = objDelinquency.Status
                    objDelinquency.Status = DelinquencyStatuses.Inactive

                    ' strError is cleared before each save, and its text is what the user sees if
                    ' Save returns False.
                    strError = String.Empty
                    If objDelinquency.Save(strError) = False Then
                        objDelinquency.Status = eOldStatus
                        MsgBox(strError, MsgBoxStyle.Information, gBrandName)
                        ' Return leaves the Sub at once, so the mChanged assignment after the loop
                        ' is skipped, but Finally still stops the Stopwatch and logs the elapsed
                        ' time.
                        Return
                    End If
                    ' This is set after each successful save, so one saved item is enough to mark
                    ' the form as changed even if a later item fails.
                    Me.mChanged = True
                Next
                'If delinquencies are removed, treat as a load to change status
                Me.mChanged = True

            End If
        Catch ex As Exception
            ' Throw without an argument rethrows the exception and keeps its original stack trace,
            ' after the fault has been logged.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
    ''' <summary>
    ''' View Document
    ''' </summary>
    Private Sub mniViewDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniViewDoc.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the notes grid is passed on to the cell double-click handler with the same
    ''' sender.
    ''' </summary>
    Private Sub dgNotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNotes.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            ' DirectCast throws if e is not a DXMouseEventArgs; that exception is logged and
            ' rethrown by the catch below.
            dgNotes_CellDoubleClick(sender, DirectCast(e, DevExpress.Utils.DXMouseEventArgs))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

#End Region

#Region "Other Methods"
    ''' <summary>
    ''' These delegate signatures match the helper methods exactly, so each helper can pass itself
    ''' to Me.Invoke and run again on the form's thread.
    ''' </summary>
    Private Delegate Sub DEL_SetDGColBestFitWidthMode(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView)
    Private Delegate Sub DEL_SetDGColWidthMode(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal bColumnAutoWidth As Boolean)
    Private Delegate Function DEL_GetDGDisplayWidth(ByVal dg As DevExpress.XtraGrid.GridControl) As Integer

    Private Delegate Function DEL_GetWidthThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl) As Integer

    ''' <summary>
    ''' BestFitColumns runs only on the thread that owns the grid. From any other thread the method
    ''' invokes itself through the form, and on that thread InvokeRequired is False.
    ''' </summary>
    Private Sub SetDGColBestFitModeThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {dg, dgv}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner handler swallows any failure of the best fit, so the caller goes on and
            ' the outer catch is not reached by grid errors.
            Try
                Dim dError As DEL_SetDGColBestFitWidthMode
                If (dg.InvokeRequired) Then
                    dError = New DEL_SetDGColBestFitWidthMode(AddressOf Me.SetDGColBestFitModeThreadSafe)
                    Me.Invoke(dError, New Object() {dg, dgv})
                Else
                    dgv.BestFitColumns()
                End If
            Catch ex As Exception
                ' Nevermind, not a big deal
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' This sets the view's ColumnAutoWidth on the grid's own thread, using the same self-invoking
    ''' pattern as the best-fit helper.
    ''' </summary>
    Private Sub SetDGColWidthModeThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal bColumnAutoWidth As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {dg, dgv, bColumnAutoWidth}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim dError As DEL_SetDGColWidthMode
                If (dg.InvokeRequired) Then
                    dError = New DEL_SetDGColWidthMode(AddressOf Me.SetDGColWidthModeThreadSafe)
                    ' The Boolean is boxed into the argument array and passed unchanged to the
                    ' call made on the form's thread.
                    Me.Invoke(dError, New Object() {dg, dgv, bColumnAutoWidth})
                Else
                    dgv.OptionsView.ColumnAutoWidth = bColumnAutoWidth
                End If
            Catch ex As Exception
                ' Nevermind, not a big deal
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' This reads the width of the grid's display rectangle on its own thread. If the read fails, a
    ''' fixed 600 is returned instead of raising an error.
    ''' </summary>
    Private Function GetDGDisplayWidthThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl) As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {dg}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim dError As DEL_GetDGDisplayWidth
                If (dg.InvokeRequired) Then
                    dError = New DEL_GetDGDisplayWidth(AddressOf Me.GetDGDisplayWidthThreadSafe)
                    ' Invoke returns Object, so the width from the call on the form's thread is
                    ' converted back with CInt.
                    Return CInt(Me.Invoke(dError, New Object() {dg}))
                Else
                    Return dg.DisplayRectangle.Width
                End If
            Catch ex As Exception
                ' Nevermind, not a big deal
                Return 600
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' This does the same as the display-width helper but reads the control's outer Width, with the
    ''' same fallback of 600 on failure.
    ''' </summary>
    Private Function GetWidthThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl) As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {dg}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim dError As DEL_GetWidthThreadSafe
                If (dg.InvokeRequired) Then
                    dError = New DEL_GetWidthThreadSafe(AddressOf Me.GetWidthThreadSafe)
                    Return CInt(Me.Invoke(dError, New Object() {dg}))
                Else
                    Return dg.Width
                End If
            Catch ex As Exception
                ' Nevermind, not a big deal
                Return 600
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Call this after the grid's data is loaded, so that GetBestWidth measures the actual content.
    ''' </summary>
    Public Sub SetProperties(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal dg As DevExpress.XtraGrid.GridControl)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {gv, dg}, False)
        Dim stMethodProcessingTime As Stopwatch = Stopwatch.StartNew()
        Try
            ' First set it to the display width
            Try
                ' Auto width is switched off first so that BestFitColumns sizes each column to its
                ' content instead of squeezing the columns into the view's width.
                SetDGColWidthModeThreadSafe(dg, gv, False)
            Catch ex As Exception
                ' Nevermind, not a big deal
            End Try
            SetDGColBestFitModeThreadSafe(dg, gv)

            ' Then see how wide the data is
            Try
                Dim iScrollWidth As Integer = 0
                Try
                    ' The view info gives the header cells as laid out. If this read fails,
                    ' iScrollWidth stays 0 and only the column widths are added up.
                    Dim gvr As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = DirectCast(gv.GetViewInfo(), DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
                    If gvr.ColumnsInfo.Count > 0 Then
                        ' A leading header cell with no column attached adds its own width to the
                        ' total; if the first cell belongs to a real column, nothing extra is
                        ' added.
                        iScrollWidth = If(gvr.ColumnsInfo(0).Column IsNot Nothing, 0, gvr.ColumnsInfo(0).Bounds.Width)
                    End If
                Catch ex As Exception
                    ' Nevermind, not a big deal
                End Try

                ' Worked example: with vertical lines shown and iScrollWidth 0, two columns whose
                ' best widths are 100 and 150 give 0 + 101 + 151 = 252.
                Dim iCurrentVisibleWidth As Integer = iScrollWidth
                ' Only an explicit False skips the 1-pixel separator; Default and True count
                ' it.
                Dim iVerticalLineWidth As Integer = If(gv.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)
                ' VisibleColumns holds only the shown columns, so hidden columns add nothing to
                ' the width of the data.
                For Each gcCol As DevExpress.XtraGrid.Columns.GridColumn In gv.VisibleColumns
                    ' Add 1 pixel to the column width (a line that separates the columns)
                    iCurrentVisibleWidth += (gcCol.GetBestWidth() + iVerticalLineWidth)
                Next
                ' If the data is all smaller than the view, then set the column auto width to true. It doesn't 
                ' fill very well and caused scrollbars.
                If (gv.ViewRect.Width > iCurrentVisibleWidth) Then
                    ' In the example above, a ViewRect width of 400 exceeds 252, so auto width
                    ' stretches the columns to fill the view. At 200 it stays off, and the
                    ' best-fit widths are kept with a horizontal scroll bar.
                    SetDGColWidthModeThreadSafe(dg, gv, True)
                End If
            Catch ex As Exception
                ' Nevermind, not a big deal
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stMethodProcessingTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                                stMethodProcessingTime.ElapsedMilliseconds,
                                                "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

#End Region

#Region "Inner Classes"
    ''' <summary>
    ''' The comparer is meant for sorting a list of delinquency actions so that the newest
    ''' ActionDate comes first.
    ''' </summary>
    Private Class DelinquencyActionSorter
        Implements IComparer(Of Common_Objects.DelinquencyAction)

        Public Function Compare(ByVal x As Common_Objects.DelinquencyAction, ByVal y As Common_Objects.DelinquencyAction) As Integer Implements IComparer(Of Common_Objects.DelinquencyAction).Compare
            Try
                ' Negating Date.Compare reverses the order: when x is later than y, Compare gives
                ' 1, which becomes -1, so x sorts before y. Equal dates give 0.
                Return Date.Compare(x.ActionDate, y.ActionDate) * -1

            Catch ex As Exception
                ' Any exception, such as a NullReferenceException when x or y is Nothing, makes
                ' the two items compare as equal instead of stopping the sort.
                Return 0
            End Try
        End Function
    End Class

#End Region

End Class
