' Lets the user choose the client for a journal entry from two combo boxes that list the same
' clients. Selecting in either box starts a BackgroundWorker that selects the matching client in
' the other box, sets curClientID, enables the grid and updates the balance. When that worker
' finishes, the lookups are reloaded and mThreadComplete is set, which SelectClient waits on.
' While bSelecting is True, selection changes made in code do not start workers, and while
' bSwitching is True the Leave handlers do not move focus during a panel swap.
' LoadExpenseGLAccounts and LoadCostCenters build the grid's lookup editors for curClientID.
Imports System.Reflection
Imports AlmeVo

Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills both client boxes from one query result. Each row becomes two InvoiceClient items, one
    ''' per list, added in the same row order.
    ''' </summary>
    Private Sub LoadClients()

        ' Every method here shares this pattern: the Catch logs the fault and rethrows, and the
        ' Finally logs elapsed milliseconds whether or not the body threw.
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            Dim DS As DataSet = New DataSet
            Dim rwClient As DataRow

            Dim sRes As String = ""
            Dim sSQL As String = ""

            ' By default the list comes from the RefID of the global gUsr object.
            sSQL = "EXEC [LoadAllAssignedClients] " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

            ' In read-only mode with a known client, the query is replaced so only that client is
            ' loaded. A curClientID of 0 or less keeps the full list.
            If (bIsReadOnly And curClientID > 0) Then
                sSQL = "EXEC [LoadAllAssignedClient] " & xNullFunctions.iNull(curClientID, 1, True)
            End If

            DT.SelectFill(sSQL, "Clients", DS, sRes)

            ' Clearing and refilling the boxes changes their selection, and
            ' cboClients_SelectedIndexChanged ignores changes while bSelecting is True, so no
            ' worker starts during the reload.
            bSelecting = True
            cboClients.Items.Clear()
            cboCodes.Items.Clear()


            Dim clientCodeList As New List(Of Object)
            Dim clientNameList As New List(Of Object)

            For Each rwClient In DS?.Tables("Clients")?.Rows

                ' One row yields two items that differ only in the Boolean flag. The False item
                ' goes to cboClients and the True item to cboCodes.
                Dim clientCodeItem As New AP___Invoice_Entry.InvoiceClient(rwClient, False)
                Dim clientNameItem As New AP___Invoice_Entry.InvoiceClient(rwClient, True)

                clientCodeList.Add(clientCodeItem)
                clientNameList.Add(clientNameItem)

            Next

            cboClients.Items.AddRange(clientCodeList)
            cboCodes.Items.AddRange(clientNameList)

            bSelecting = False


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Swaps the two picker panels by their Left positions. Throughout this file, the panel with
    ''' the smaller Left counts as the first picker. Example: with pnlClient at 7 and pnlCode at
    ''' 283, the first branch runs, pnlCode moves to 7 and cboCodes gets focus.
    ''' </summary>
    Private Sub pbClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClient.Click
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' Moving focus fires Leave on the box being left, and bSwitching makes those handlers
            ' skip their focus redirection until the swap is done.
            bSwitching = True

            If pnlClient.Left < pnlCode.Left Then
                pnlClient.Left = 88
                pnlCode.Left = 7
                cboCodes.Focus()
            Else
                pnlClient.Left = 7
                pnlCode.Left = 283
                cboClients.Focus()
            End If

            ' The swap is saved only when it comes from a user click, not while the form is still
            ' loading.
            If bIsLoading = False Then
                SaveSwitchSetting()
            End If
            bSwitching = False


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Applies only when cboClients is the first picker. Leaving it with no selection and empty
    ''' text clears cboCodes and sends focus there so the client can be picked from the other list.
    ''' In every other case focus goes to dtpPostingDate.
    ''' </summary>
    Private Sub cboClients_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboClients.Leave
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If bSwitching = False Then
                If pnlClient.Left < pnlCode.Left Then
                    ' Example: typed text "abc" that matches no item leaves SelectedItem Nothing
                    ' but Text non-empty, so focus moves on to the posting date.
                    If cboClients.SelectedItem Is Nothing Then
                        If cboClients.Text = "" Then
                            SetKWComboSelectedIndex_THREADSAFE(cboCodes, -1)
                            cboCodes.Focus()
                        Else
                            dtpPostingDate.Focus()
                        End If
                    Else
                        If cboClients.SelectedItem Is Nothing And cboClients.Text = "" Then
                            SetKWComboSelectedIndex_THREADSAFE(cboCodes, -1)
                            cboCodes.Focus()
                        Else
                            dtpPostingDate.Focus()
                        End If
                    End If
                Else
                    dtpPostingDate.Focus()
                End If
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors cboClients_Leave with the roles swapped. Here pnlClient being to the right of
    ''' pnlCode means cboCodes is the first picker.
    ''' </summary>
    Private Sub cboCodes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCodes.Leave
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If bSwitching = False Then
                If pnlClient.Left > pnlCode.Left Then
                    If cboCodes.SelectedItem Is Nothing Then
                        If cboCodes.Text = "" Then
                            SetKWComboSelectedIndex_THREADSAFE(cboClients, -1)
                            cboClients.Focus()
                        Else
                            dtpPostingDate.Focus()
                        End If
                    Else
                        If cboCodes.SelectedItem Is Nothing And cboCodes.Text = "" Then
                            SetKWComboSelectedIndex_THREADSAFE(cboClients, -1)
                            cboClients.Focus()
                        Else
                            dtpPostingDate.Focus()
                        End If
                    End If
                Else
                    dtpPostingDate.Focus()
                End If
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' A single handler serves both boxes, and sender is passed to the worker so it knows which box
    ''' changed. Earlier workers are unhooked from both handlers and dropped from arBWLs, so only
    ''' the newest worker's completion handler stays attached.
    ''' </summary>
    Private Sub cboClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCodes.SelectedIndexChanged, cboClients.SelectedIndexChanged
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If bSelecting = False Then
                ' This is reset here so SelectClient's wait loop waits for the worker about to
                ' start, not an earlier one.
                mThreadComplete = False

                Dim RemoveList As New ArrayList

                For Each BW As System.ComponentModel.BackgroundWorker In arBWLs
                    If BW IsNot Nothing Then
                        RemoveHandler BW.DoWork, AddressOf Me.SelectClientThreaded
                        RemoveHandler BW.RunWorkerCompleted, AddressOf Me.SelectClientThreadedComplete
                        BW.Dispose()
                        BW.CancelAsync()
                        RemoveList.Add(BW)

                    End If
                Next

                ' Removal happens in a second loop because arBWLs cannot be changed while the
                ' first For Each enumerates it.
                For Each BW As System.ComponentModel.BackgroundWorker In RemoveList
                    arBWLs.Remove(BW)
                Next

                ' Grid rows of the previous client are cleared before the new client is applied.
                If mDTMaster IsNot Nothing Then
                    mDTMaster.Rows.Clear()
                End If

                bwChangeClient = New System.ComponentModel.BackgroundWorker
                AddHandler bwChangeClient.DoWork, AddressOf Me.SelectClientThreaded
                AddHandler bwChangeClient.RunWorkerCompleted, AddressOf Me.SelectClientThreadedComplete
                bwChangeClient.WorkerSupportsCancellation = True
                ' SelectClientThreaded compares this argument with cboClients to tell which box
                ' triggered the change.
                bwChangeClient.RunWorkerAsync(sender)

                arBWLs.Add(bwChangeClient)
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Selects the client picker item whose ClientID equals curClientID. The resulting selection
    ''' change starts a worker that resets curClientID to 0. The loop keeps the UI thread pumping
    ''' messages until that worker's completion handler has run. Nothing is selected when no item matches or
    ''' mDTMaster is Nothing.
    ''' </summary>
    Public Sub SelectClient()
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Try
                If mDTMaster IsNot Nothing Then
                    mDTMaster.Rows.Clear()

                    For Each cURChoice As AP___Invoice_Entry.InvoiceClient In cboClients.Items
                        If cURChoice.ClientID = curClientID Then
                            cboClients.SelectedItem = cURChoice
                            Application.DoEvents()
                            Do While mThreadComplete = False
                                Application.DoEvents()
                            Loop
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the worker thread, so controls are mostly reached through the _THREADSAFE helpers.
    ''' Matching is by ClientID, and the partner box's selection is set while bSelecting is True so
    ''' it does not start another worker. curClientID stays 0 unless a client ends up selected.
    ''' </summary>
    Private Sub SelectClientThreaded(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Try

                ' Zeroing curClientID and disabling dgMain first means no stale client is used or
                ' edited while the match runs.
                curClientID = 0
                mThreadComplete = False
                SetControlEnable_THREADSAFE(dgMain, False)

                Dim cbo As SharedObjects.kwCombobox

                If e.Argument Is cboClients Then
                    cbo = GetKWComboBoxTHREADSAFE(cboClients)
                Else
                    cbo = GetKWComboBoxTHREADSAFE(cboCodes)
                End If

                If cbo Is GetKWComboBoxTHREADSAFE(cboClients) Then

                    If GetKWComboSelectedItemTHREADSAFE(cboClients) IsNot Nothing Then
                        If GetKWComboSelectedItemTHREADSAFE(cboClients) IsNot Nothing Then
                            ' Example: picking ClientID 42 in cboClients scans cboCodes for the
                            ' item with ClientID 42. If it sits at index 3, cboCodes is set to
                            ' index 3 and the loop exits.
                            For i As Integer = 0 To GetKWComboBoxItemCountTHREADSAFE(cboCodes) - 1
                                If DirectCast(GetKWComboBoxItemTHREADSAFE(cboCodes, i), AP___Invoice_Entry.InvoiceClient).ClientID = DirectCast(GetKWComboSelectedItemTHREADSAFE(cboClients), AP___Invoice_Entry.InvoiceClient).ClientID Then
                                    bSelecting = True
                                    SetKWComboSelectedIndex_THREADSAFE(cboCodes, i)
                                    curClientID = DirectCast(GetKWComboBoxItemTHREADSAFE(cboClients, i), AP___Invoice_Entry.InvoiceClient).ClientID
                                    bSelecting = False
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        ' An empty selection in the triggering box also clears the partner box.
                        SetKWComboSelectedIndex_THREADSAFE(cboCodes, -1)
                    End If

                Else

                    If GetKWComboSelectedItemTHREADSAFE(cboCodes) IsNot Nothing Then
                        If GetKWComboSelectedItemTHREADSAFE(cboCodes) IsNot Nothing Then
                            For i As Integer = 0 To cboClients.Items.Count - 1
                                If DirectCast(GetKWComboBoxItemTHREADSAFE(cboClients, i), AP___Invoice_Entry.InvoiceClient).ClientID = DirectCast(GetKWComboSelectedItemTHREADSAFE(cboCodes), AP___Invoice_Entry.InvoiceClient).ClientID Then
                                    bSelecting = True
                                    SetKWComboSelectedIndex_THREADSAFE(cboClients, i)
                                    curClientID = DirectCast(GetKWComboBoxItemTHREADSAFE(cboCodes, i), AP___Invoice_Entry.InvoiceClient).ClientID
                                    bSelecting = False
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        SetKWComboSelectedIndex_THREADSAFE(cboClients, -1)
                    End If
                End If

                ' Whichever box triggered the change, curClientID is finally taken from
                ' cboClients, which after the mirroring holds the same client.
                Dim objClient As Object
                objClient = GetKWComboSelectedItemTHREADSAFE(cboClients)
                If objClient IsNot Nothing Then
                    If TypeOf objClient Is AP___Invoice_Entry.InvoiceClient Then
                        curClientID = DirectCast(objClient, AP___Invoice_Entry.InvoiceClient).ClientID
                    End If
                End If

                ' Cancellation is checked once, after the mirroring. A cancelled worker returns
                ' before the grid is enabled or the balance is updated. The Finally still logs its
                ' time.
                Try
                    If CType(sender, System.ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception

                End Try

                ' The grid is enabled only when the triggering box has a selection. Otherwise
                ' curClientID goes back to 0, and LoadExpenseGLAccounts and LoadCostCenters skip
                ' loading for an ID of 0 or less.
                If GetKWComboSelectedItemTHREADSAFE(cbo) IsNot Nothing Then
                    bSelecting = False
                    SetControlEnable_THREADSAFE(dgMain, True)
                Else
                    SetControlEnable_THREADSAFE(dgMain, False)
                    curClientID = 0
                End If

                Application.DoEvents()
                UpdateBalance()

            Catch ex1 As Exception
                bSelecting = False
                Throw
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Runs after DoWork ends. Setting mThreadComplete at the very end releases the DoEvents loop
    ''' in SelectClient only after the lookups have been reloaded.
    ''' </summary>
    Private Sub SelectClientThreadedComplete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' Lookups reload only for a run that was not cancelled and did not fail.
            If e.Cancelled = False AndAlso e.Error Is Nothing Then
                LoadComboRowsTT()
            End If

            ' If bwLoadAccounts is still running, one DoEvents pass lets pending messages,
            ' including its events, be processed before completion is signalled.
            If bwLoadAccounts IsNot Nothing Then
                If bwLoadAccounts.IsBusy Then
                    Application.DoEvents()
                End If
            End If

            mThreadComplete = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the "General Ledger Account" column's lookup for curClientID. Nothing happens when
    ''' curClientID is 0 or less, or equals mLastClientIDLoaded.
    ''' </summary>
    Private Sub LoadExpenseGLAccounts()
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If curClientID > 0 And curClientID <> mLastClientIDLoaded Then

                Dim rp As frmJournalEntryDX.ClientGLAccounts

                rp = GetClientAccountsObject(curClientID)

                ' With no accounts object for the client, mArGLExpense is emptied so the lookup
                ' offers no accounts rather than those of another client.
                If rp IsNot Nothing Then
                    mArGLExpense = rp.ARExpenseAccounts

                Else
                    mArGLExpense.Clear()
                End If

                Dim rt As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit

                ' The lookup is rebuilt from mArGLExpense and then attached to the grid column, so
                ' the column always reflects the list as it stands after the branch above.
                rt = BuildRepositoryLookupItem(mArGLExpense, "Text", "Value", "General Ledger Account")

                SetGVColumnRepositoryItem_THREADSAFE(dgMain, gvMain, "General Ledger Account", rt)

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
    ''' <summary>
    ''' For a positive curClientID, arCostCenter is rebuilt with "None" first and one entry per
    ''' returned row. For 0 or less the list is left as it is, but the column's visibility and
    ''' lookup are still reset from it.
    ''' </summary>
    Private Sub LoadCostCenters()
        Dim Method As Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Make Journal Entries", False)
        Dim swMethodTimer As Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim sSQL As String

            sSQL = ""
            If curClientID > 0 Then
                Dim DS As DataSet = New DataSet
                Dim rwCC As DataRow

                Dim sRes As String = ""
                sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(curClientID, 1, True)

                Call DT.SelectFill(sSQL, "CC", DS, sRes)

                arCostCenter.Clear()
                ' The "None" entry has value 0 and is added before the rows. After any reload the
                ' list therefore holds at least one item, even when the query returns no rows.
                Dim li As New Common_Objects.ListItem("None", 0)

                arCostCenter.Add(li)

                For Each rwCC In DS.Tables("CC").Rows

                    ' The text is the number, then " - " only when both number and name are
                    ' non-empty, then the name. The value is CostCenterID. Example: "100" and
                    ' "Sales" give "100 - Sales", and "" and "Sales" give "Sales".
                    li = New Common_Objects.ListItem(xNullFunctions.sNull(rwCC.Item("CostCenterNumber"), 0, True) _
                        & IIf(xNullFunctions.sNull(rwCC.Item("CostCenterNumber"), 0, True) = "" Or xNullFunctions.sNull(rwCC.Item("CostCenterName"), 0, True) = "", "", " - ") _
                             & xNullFunctions.sNull(rwCC.Item("CostCenterName"), 0, True), xNullFunctions.iNull(rwCC.Item("CostCenterID"), 0, True))
                    arCostCenter.Add(li)

                Next
            End If
            ' Because of the "None" entry, the column is always shown after a reload. It is hidden
            ' only when no reload ran and arCostCenter was already empty.
            SetDGColumnVisible_THREADSAFE(dgMain, gvMain.Columns.Item("Cost Center"), (arCostCenter.Count > 0))
            Dim rt As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit

            rt = BuildRepositoryLookupItem(arCostCenter, "Text", "Value", "Cost Center")

            SetGVColumnRepositoryItem_THREADSAFE(dgMain, gvMain, "Cost Center", rt)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            swMethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Method, swMethodTimer.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub
End Class
