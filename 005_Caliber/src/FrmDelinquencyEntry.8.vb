' Provides the delinquency entry form's handlers for printing, sorting, painting and grid editing,
' plus helpers that read or change a DataGridView from any thread. Every member uses the same
' shell: MethodTimeLogger.Enter with the current MethodInfo, a Stopwatch, the work, a Catch that
' logs the fault and rethrows, and a Finally that logs elapsed milliseconds whether or not the
' work failed. The _THREADSAFE helpers check InvokeRequired and, when called off the UI thread,
' call themselves again through the form's Invoke with a matching delegate, so the grid is touched
' only on the form's thread. Sorting saves the chosen sort type, flags loaded client settings for
' reload and rebuilds the combos.
Imports System.Reflection
Imports LoggingService

Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Members"

#End Region 'Members

#Region "Methods"

    ''' <summary>
    ''' Builds a report from dgMain for the current client and shows it in the report viewer, or
    ''' shows RunReport's message when it returns False. The inner Try catches any exception from
    ''' building or running the report and only displays it, so such errors are neither logged as
    ''' faults nor rethrown.
    ''' </summary>
    Private Sub pbPrint_Click(sender As Object, e As EventArgs)

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Try

                Dim lTitle As String = "Billing Entry Report"
                ' Starts empty, is passed to RunReport, and is displayed only when RunReport
                ' returns False.
                Dim lMsg As String = ""

                ' Connection details come from DT and the global user; the report is handed dgMain
                ' itself, the title, an empty string and mCurClientID.
                Dim rptDelinquencyEntry As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr),
                                           dgMain, lTitle, "", mCurClientID)

                ' DoEvents after setting the wait cursor lets the cursor change be drawn before
                ' RunReport occupies the UI thread.
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                If Not rptDelinquencyEntry.RunReport(lMsg) Then
                    ' The cursor is reset before the message box, before the viewer, and in the
                    ' Catch, so the wait cursor never stays over a dialog.
                    Cursor.Current = Cursors.Default
                    Application.DoEvents()
                    MsgBox(lMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    Cursor.Current = Cursors.Default
                    Application.DoEvents()

                    ReportGenUtility.Functions.ShowReportViewer(rptDelinquencyEntry, False)

                End If

            Catch ex As Exception

                Cursor.Current = Cursors.Default
                Application.DoEvents()
                ' The exception ends here; the outer Catch below is not reached for errors raised
                ' by the report code.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

            End Try

        Catch ex As Exception

            ' Fault records the exception, then Throw rethrows it with its original stack; the
            ' Finally still logs the elapsed time.
            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' CommitEdit clears the dirty state, which raises this event again; the IsCurrentCellDirty
    ''' check makes that second call do nothing. Without the commit, an edited value would only be
    ''' pushed when the user leaves the cell.
    ''' </summary>
    Private Sub dgMain_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) _
        Handles dgMain.CurrentCellDirtyStateChanged

        'Commit the Edit Only when Current Cell is On DirtyState
        'This is needed to trigger the Cell Value Push event
        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            If dgMain.IsCurrentCellDirty Then
                dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' The Try block is empty, so this handler only records entry and elapsed time; the value
    ''' committed by the handler above is not stored here.
    ''' </summary>
    Private Sub dgMain_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs) _
        Handles dgMain.CellValuePushed

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the sort dialog with the current mSortType; only on OK is the new type kept, saved,
    ''' applied to client settings and used to rebuild the combos.
    ''' </summary>
    Private Sub pbSort_Click(sender As Object, e As EventArgs) _
        Handles pbSort.Click

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim dlg As New frmBESort(mSortType)
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                mSortType = dlg.SortType
                SaveSortSettings()
                ' Settings with at least one account are flagged to reload; settings with no
                ' accounts are left unflagged.
                For Each pSetting As ClientSpecificRowSettings In mARClientSettings
                    If pSetting.OBJAccounts.Count > 0 Then pSetting.Reload = True
                Next

                ' Last starts at the final row index, steps back one when that row's cell 1 is
                ' Nothing, and is clamped to 0. Example: five rows with an empty cell 1 in row 4
                ' give Last = 3; one such row gives -1, clamped to 0. With no rows, Rows(-1)
                ' throws, the empty Catch swallows it, the clamp is skipped, and Last stays -1.
                Dim Last As Integer = dgMain.Rows.Count - 1
                Try
                    'Resets don't count, last entry is a comment, previous entry is a reset
                    If dgMain.Rows(dgMain.Rows.Count - 1).Cells.Item(1).Value = Nothing Then Last -= 1
                    'We're left at a record, reset don't count.
                    If Last < 0 Then Last = 0
                Catch ex As Exception
                End Try

                LoadClientBasedCombos(Last, 0)
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' Paints the standard gradient over the whole form client area on each Paint.
    ''' </summary>
    Private Sub frmBillingEntry_Paint(sender As Object, e As PaintEventArgs) _
        Handles Me.Paint

        'Paint the background
        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Standard)

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' Uses the panel's own client rectangle, so the gradient is sized to pnlMain rather than the
    ''' form.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) _
        Handles pnlMain.Paint

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            ThemeTools.Functions.PaintGradient(pnlMain.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Standard)

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' Removes dgvr from dg on the UI thread; Invoke blocks the calling thread until the removal
    ''' has finished.
    ''' </summary>
    Private Sub RemoveDGVR_THREADSAFE(dg As DataGridView, dgvr As DataGridViewRow)

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg, dgvr}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            If dg.InvokeRequired Then

                Dim d As New DEL_RemoveDGVR(AddressOf RemoveDGVR_THREADSAFE)
                ' The nested call runs on the form's thread, where InvokeRequired is False for a
                ' grid on this form, so it takes the Else branch; a marshaled call is logged
                ' twice, once per thread.
                Invoke(d, New Object() {dg, dgvr})

            Else

                dg.Rows.Remove(dgvr)

            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Sub

    ''' <summary>
    ''' Returns dg itself in both branches; the only effect of marshaling is that the access happens
    ''' on the UI thread.
    ''' </summary>
    Private Function GetDG_THREADSAFE(dg As DataGridView) As DataGridView

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim dg2 As DataGridView

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDG(AddressOf GetDG_THREADSAFE)
                dg2 = Invoke(d, New Object() {dg})

            Else

                dg2 = dg

            End If

            Return dg2

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

    ''' <summary>
    ''' Rows.IndexOf gives the row's position, or -1 when dgr is not in dg's rows.
    ''' </summary>
    Private Function GetDGRIndex_THREADSAFE(dg As DataGridView, dgr As DataGridViewRow) As Integer

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg, dgr}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim I As Integer

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDGRIndex(AddressOf GetDGRIndex_THREADSAFE)
                ' Invoke returns the index boxed as Object; CInt unboxes it.
                I = CInt(Invoke(d, New Object() {dg, dgr}))

            Else

                I = dg.Rows.IndexOf(dgr)

            End If

            Return I

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

    ''' <summary>
    ''' Returns the row's Tag as set elsewhere, or Nothing if none was set.
    ''' </summary>
    Private Function GetDGRTag_THREADSAFE(dg As DataGridView, dgr As DataGridViewRow) As Object

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg, dgr}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim lTag As Object

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDGRTag(AddressOf GetDGRTag_THREADSAFE)
                lTag = Invoke(d, New Object() {dg, dgr})

            Else

                lTag = dgr.Tag

            End If

            Return lTag

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

    ''' <summary>
    ''' dg is used only for the thread check; the value is read from dgr's cell at index, and an
    ''' index out of range throws, which is logged and rethrown.
    ''' </summary>
    Private Function GetDGCellValue_THREADSAFE(dg As DataGridView, dgr As DataGridViewRow, index As Integer) As Object

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg, dgr, index}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim lvalue As Object

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDGCellValue(AddressOf GetDGCellValue_THREADSAFE)
                lvalue = Invoke(d, New Object() {dg, dgr, index})

            Else

                lvalue = dgr.Cells.Item(index).Value

            End If

            Return lvalue

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

    ''' <summary>
    ''' The result is the grid's own Rows collection, so later reads through it are not themselves
    ''' marshaled to the UI thread.
    ''' </summary>
    Private Function GetDGRows_THREADSAFE(dg As DataGridView) As DataGridViewRowCollection

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim drc As DataGridViewRowCollection

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDGRows(AddressOf GetDGRows_THREADSAFE)
                drc = Invoke(d, New Object() {dg})

            Else

                drc = dg.Rows

            End If

            Return drc

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

    ''' <summary>
    ''' Returns the cell object at index; as with the row collection, later use of the returned cell
    ''' is not marshaled.
    ''' </summary>
    Private Function GetDGCellByIndex_THREADSAFE(dg As DataGridView, dgrow As DataGridViewRow,
                                                index As Integer) As DataGridViewCell

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg, dgrow, index}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim dgc As DataGridViewCell

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDGCellByIndex(AddressOf GetDGCellByIndex_THREADSAFE)
                dgc = Invoke(d, New Object() {dg, dgrow, index})

            Else

                dgc = dgrow.Cells.Item(index)

            End If

            Return dgc

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

    ''' <summary>
    ''' The column index is taken from dgMain's column named colName and then applied to dgrow's
    ''' cells; the result is returned as a DataGridViewComboBoxCell, so that column must hold combo
    ''' box cells.
    ''' </summary>
    Private Function GetDGComboCell_THREADSAFE(dg As DataGridView, dgrow As DataGridViewRow,
                                               colName As String) As DataGridViewComboBoxCell

        Dim Method = MethodInfo.GetCurrentMethod

        MethodTimeLogger.Enter(Method, "Delinquency.Enter Account Delinquencies", New Object() {dg, dgrow, colName}, False)

        Dim FuncTimer = System.Diagnostics.Stopwatch.StartNew

        Try

            Dim cbx As DataGridViewComboBoxCell

            If dg.InvokeRequired Then

                Dim d As New DEL_GetDGComboCell(AddressOf GetDGComboCell_THREADSAFE)
                cbx = Invoke(d, New Object() {dg, dgrow, colName})

            Else

                cbx = dgrow.Cells.Item(dgMain.Columns.Item(colName).Index)

            End If

            Return cbx

        Catch ex As Exception

            MethodTimeLogger.Fault(Method, ex)

            Throw

        Finally

            FuncTimer.Stop()

            MethodTimeLogger.Log(Method, FuncTimer.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")

        End Try

    End Function

#End Region 'Methods

End Class
