' Handles keyboard entry in the delinquency grid, checks every finished row and posts the entries.
' Enter becomes Tab, and Up or Down on the delinquency date column replays a cell click. Post
' first runs ValidateInput, which stops at the first bad row. PostEntriesGrouped then clears
' mARErrors, starts a BackgroundWorker and blocks on the modal status dialog fStat. That dialog is
' shared with PostFinished, which dismisses it when the worker completes. Every method wraps its
' body in the same MethodTimeLogger enter, fault and elapsed-time logging.
Imports Caliber.Ar
Imports Caliber.Common_Objects
Imports System.ComponentModel
Imports Caliber.Forms
Imports Newtonsoft.Json

Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Entry validation and posting"
    Private Sub dgMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgMain.KeyDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' Returns without work once the form is disposed; the same check is repeated before
            ' each later step that touches the grid.
            If Me.IsDisposed Then Exit Sub

            ' If the user presses enter key then send a tab to the 
            ' datagrid so it will move to the next cell on the right.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                ' Marking the key handled keeps the grid from also acting on Enter, so only the
                ' sent Tab moves the current cell.
                e.Handled = True
                Exit Sub
            End If

            ' Only the first selected cell decides whether a lookup happens, even when several
            ' cells are selected.
            If dgMain.SelectedCells.Count > 0 Then
                If Me.IsDisposed Then Exit Sub
                ' Lookup data on these keystrokes simulating a mouseclick.
                If dgMain.SelectedCells.Item(0).ColumnIndex = colDelinquencyDate.Index Then
                    If ((e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Up)) Then
                        If Me.IsDisposed Then Exit Sub
                        ' Builds a synthetic left single click at the first selected cell's column
                        ' and row, with zero coordinates, so the arrow keys reuse the click path
                        ' instead of duplicating it.
                        Me.dgMain_CellMouseClick(sender, New DataGridViewCellMouseEventArgs(Me.dgMain.SelectedCells.Item(0).ColumnIndex, Me.dgMain.SelectedCells.Item(0).RowIndex, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                        ' Handling the arrow stops the grid from also moving the selection up or
                        ' down after the lookup.
                        e.Handled = True
                    End If
                End If
            End If
        Catch e1 As Exception
            ' The fault is logged and then rethrown unchanged, and Finally still logs the elapsed
            ' time on every path, including the early Exit Sub returns.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub dgMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when every checked row passes all checks, and returns True for an empty
    ''' grid. On the first failure it shows one message, makes the offending cell current and opens
    ''' it for editing, so later rows are not examined.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim bResult As Boolean

            ' Make sure all entries are complete prior to posting.
            If dgMain.Rows.Count > 0 Then

                ' For each entry make sure data is provided for 
                ' client, unit account, transaction account, and delinquency date.
                For Each dr As DataGridViewRow In dgMain.Rows

                    ' The last grid row is never checked; with RowCount 4, only indexes 0, 1 and 2
                    ' are validated.
                    If dr.Index < dgMain.RowCount - 1 Then

                        ' Find the client object based on the selected combo box row.
                        Dim index As Int32 = -1  ' Stays -1 if no client can be found.

                        ' The client is resolved through the name column when it is visible,
                        ' otherwise through the code column. An index is computed only when the
                        ' combo's item count equals arClients.Count, so an item's position maps to
                        ' the same position in arClients. If the counts differ, index stays -1 and
                        ' the row fails as having no client.
                        If colClientName.Visible Then
                            If CType(dr.Cells.Item(colClientName.Index), DataGridViewComboBoxCell).Items.Count = arClients.Count Then
                                Try
                                    ' Wrapped in a Try Catch in case the index cannot be found.
                                    index = (CType(dr.Cells.Item(colClientName.Index), DataGridViewComboBoxCell)).Items.IndexOf(dr.Cells(colClientName.Index).Value)
                                Catch ex As Exception
                                    index = -1
                                End Try
                            End If
                        ElseIf colClientCode.Visible Then
                            If CType(dr.Cells.Item(colClientCode.Index), DataGridViewComboBoxCell).Items.Count = arClients.Count Then
                                Try
                                    index = (CType(dr.Cells.Item(colClientCode.Index), DataGridViewComboBoxCell)).Items.IndexOf(dr.Cells(colClientCode.Index).Value)
                                Catch ex As Exception
                                    index = -1
                                End Try
                            End If
                        End If

                        ' Get the client object now.
                        Dim cClient As Client = Nothing
                        ' For example, a cell value equal to the third combo item gives index 2,
                        ' and the client becomes arClients(2).
                        If index >= 0 Then cClient = DirectCast(arClients(index), Client)

                        ' Client cannot be null
                        If cClient Is Nothing Then
                            MsgBox("You have not selected a client for all rows, delinquencies will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            bResult = False
                            Return bResult
                        End If

                        ' Make sure the client and client code are not empty.
                        If dr.Cells.Item(colClientName.Index).Value = "" And dr.Cells.Item(colClientCode.Index).Value = "" Then
                            MsgBox("All entries must have a client specified, delinquencies will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            ' Focus goes to whichever client column is visible, so the user lands
                            ' on a cell they can edit.
                            If dgMain.Columns.Item(colClientName.Index).Visible Then
                                dgMain.CurrentCell = dgMain.Rows.Item(dgMain.Rows.IndexOf(dr)).Cells.Item(colClientName.Index)
                            Else
                                dgMain.CurrentCell = dgMain.Rows.Item(dgMain.Rows.IndexOf(dr)).Cells.Item(colClientCode.Index)
                            End If
                            ' BeginEdit(True) puts the cell in edit mode with its contents
                            ' selected, ready to be typed over.
                            dgMain.BeginEdit(True)
                            bResult = False
                            Return bResult
                        End If

                        ' Make sure the account is not empty.
                        If dr.Cells.Item(colAccount.Index).Value = "" And dr.Cells.Item(colOwner.Index).Value = "" And dr.Cells.Item(colAddress.Index).Value = "" Then
                            MsgBox("All entries must have a unit account specified, delinquencies will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            dgMain.CurrentCell = dgMain.Rows.Item(dgMain.Rows.IndexOf(dr)).Cells.Item(colAccount.Index)
                            dgMain.BeginEdit(True)
                            bResult = False
                            Return bResult
                        End If

                        ' Make sure the transaction account is not empty
                        If dr.Cells.Item(colTransAccount.Index).Value = "" Then
                            MsgBox("All entries must have a transaction account specified, delinquencies will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            dgMain.CurrentCell = dgMain.Rows.Item(dgMain.Rows.IndexOf(dr)).Cells.Item(colTransAccount.Index)
                            dgMain.BeginEdit(True)
                            bResult = False
                            Return bResult
                        End If

                        ' Make sure the delinquency date is not empty.
                        If dr.Cells.Item(colDelinquencyDate.Index).Value = "" Then
                            MsgBox("All entries must have a delinquency date specified, delinquencies will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            dgMain.CurrentCell = dgMain.Rows.Item(dgMain.Rows.IndexOf(dr)).Cells.Item(colDelinquencyDate.Index)
                            dgMain.BeginEdit(True)
                            bResult = False
                            Return bResult
                        End If

                    End If
                Next
            End If

            ' Reached when the grid has no rows or when every checked row passed.
            bResult = True
            Return bResult
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try

    End Function


    Private Sub btnPost_Click(sender As Object, e As System.EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies.Post", New Object() {sender, e}, True)
        Dim sw = Stopwatch.StartNew()
        Try

            ' ValidateInput shows its own message on failure, so nothing else is reported here
            ' when it returns False.
            If ValidateInput() Then
                Try
                    If dgMain.Rows.Count > 0 Then
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        ' The auto-apply checkbox state is passed through as bRunAutoApplications.
                        ' This call does not return until the status dialog is dismissed.
                        PostEntriesGrouped(chkAutoApply.Checked)
                    Else
                        MsgBox("You must have at least one complete entry in order to post delinquencies.  Please try again.", _
                                MsgBoxStyle.Exclamation, "Entry Error")
                    End If
                Catch ex2 As Exception
                    ' The cursor is reset before the message box so the error is not shown under a
                    ' wait cursor. DoEvents lets the cursor change repaint first.
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Application.DoEvents()
                    MsgBox(ex2.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                End Try
                ' Runs on the success path and after a caught posting error alike, so the wait
                ' cursor never outlives the post.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Application.DoEvents()
            End If
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies.Post")
        End Try

    End Sub

    ''' <summary>
    ''' The order matters here. mARErrors is replaced with an empty list before the worker starts,
    ''' and the worker is started before ShowDialog. ShowDialog then blocks this method, while still
    ''' pumping UI messages, until PostFinished dismisses fStat.
    ''' </summary>
    Private Sub PostEntriesGrouped(ByVal bRunAutoApplications As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies.Post", New Object() {bRunAutoApplications}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            mARErrors = New ArrayList

            Dim bwPostEntries As New BackgroundWorker

            ' Both handlers are attached before RunWorkerAsync so the completed event cannot be
            ' missed.
            AddHandler bwPostEntries.DoWork, AddressOf bw_PostEntries
            AddHandler bwPostEntries.RunWorkerCompleted, AddressOf bw_PostEntriesCompleted

            bwPostEntries.RunWorkerAsync()

            fStat = New frmStatus("Posting Entries...", True, False, False)
            ' ShowDialog is modal, so the user cannot edit the grid or press Post again while the
            ' worker runs.
            fStat.ShowDialog()
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies.Post")
        End Try

    End Sub

    ' The posting worker: the grouped post runs PostEntriesGroupedThreaded off the UI thread, and
    ' ends in PostFinished, back on the UI thread, which closes the status dialog.
    Private Sub bw_PostEntries(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Runs on a thread-pool thread. An exception thrown here is not seen by btnPost_Click's
        ' Catch; BackgroundWorker carries it to RunWorkerCompletedEventArgs.Error instead.
        PostEntriesGroupedThreaded()
    End Sub

    Private Sub bw_PostEntriesCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' BackgroundWorker raises RunWorkerCompleted through the UI synchronization context, so
        ' the dialog is touched on the UI thread. This call is made whether the work succeeded or
        ' failed.
        PostFinished()
    End Sub

    Private Sub PostFinished()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Setting DialogResult on a form shown with ShowDialog ends its modal loop. ShowDialog
            ' in PostEntriesGrouped then returns and btnPost_Click goes on to restore the cursor.
            fStat.DialogResult = System.Windows.Forms.DialogResult.OK
            fStat.Hide()


        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try

    End Sub
#End Region

End Class
