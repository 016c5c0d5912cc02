' Code-behind for a chart-of-accounts form built around the gvMain grid. It handles closing the
' form, bank reconciliation, check-register reporting, copying selected accounts to other clients,
' the search results grid, and cleanup on dispose. The context menu decides which bank items to
' offer from the focused account's bank link, the user's roles and the bank type, so the bank
' click handlers can assume an account row is focused. Propagation collects the selected accounts,
' asks which clients should receive them, and then calls PropagateAccount once per chosen client.
' Every handler uses the same pattern: log entry, start a stopwatch, log and rethrow any fault,
' and log the elapsed time in Finally.
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
    ''' caller.
    ''' </summary>
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Records entry with the method and its arguments under the form's logging category. Every
        ' method below starts the same way.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            ' Logs the fault and then rethrows with a bare Throw, which keeps the original stack
            ' trace for the caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Finally runs on normal return, on Exit Sub and on exceptions, so the elapsed time is
            ' logged on every path.
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

#Region " Bank Reconciliation "

    Private Sub mniReconcileTransactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniReconcileTransactions.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' Reads the Account object behind gvMain's focused row. The context menu only offers
            ' this item when that row is a bank-linked data row.
            Dim CurrentAccount As Account = gvMain.GetRow(gvMain.FocusedRowHandle)
            ' Reconciliation needs a bank ID, so an account without a bank stops here with a
            ' message. The exit still passes through Finally, so the timing log is written.
            If CurrentAccount.Bank Is Nothing Then
                MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' The dialog receives the account, bank and client IDs, the current client's name, a
            ' "name-number" label such as "Operating-1010", and the bank name. Using disposes the
            ' dialog once it closes.
            Using frmRecon As New frmReconciliation(CurrentAccount.AccountID, CurrentAccount.Bank.BankID, CurrentAccount.ClientID, mCurrentClient.Name, CurrentAccount.AccountName & "-" & CurrentAccount.AccountNumber, CurrentAccount.Bank.Name)
            If frmRecon.ShowDialog = DialogResult.OK Then
                ' After a successful reconciliation, an already open report viewer is brought to
                ' the front; if none is open, nothing happens.
                If ReportGenUtility.Functions.SRV IsNot Nothing Then
                    ReportGenUtility.Functions.SRV.BringToFront()
                End If
            End If
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' Every bank-related item starts hidden on each opening, so visibility set for a
            ' previously focused account cannot carry over.
            mniReconcileTransactions.Visible = False
            sepReports.Visible = False
            sepCheckingReport.Visible = False
            mniCheckRegister.Visible = False
            ViewReconciliationReportsToolStripMenuItem.Visible = False
            sepTransfer.Visible = False
            BankTransferToolStripMenuItem.Visible = False
            ViewActualBankBalanceToolStripMenuItem.Visible = False
            ViewBankStatementToolStripMenuItem.Visible = False
            ViewPendingTransactionsToolStripMenuItem.Visible = False

            ' In master mode the Open item is hidden and the method returns early. The bank items
            ' stay hidden, and the Enabled sync at the end is skipped.
            If bIsMaster Then
                OpenToolStripMenuItem.Visible = False
                Exit Sub
            End If

            ' Only a data row, meaning a handle of 0 or above, is examined. With no such row, only
            ' the Enabled sync below runs.
            If gvMain.FocusedRowHandle >= 0 Then
                Dim CurrentAccount As Account = gvMain.GetRow(gvMain.FocusedRowHandle)
                If CurrentAccount.IsBankLink Then
                    ' Either role shows Reconcile. The reconciliation reports and the check
                    ' register are shown for any bank-linked account, whatever the role.
                    If (gUsr.CheckRoleProperty("Accounting Administrator") Or gUsr.CheckRoleProperty("Reconcile Bank Transactions")) Then
                        mniReconcileTransactions.Visible = True
                    End If
                    sepReports.Visible = True
                    ViewReconciliationReportsToolStripMenuItem.Visible = True
                    sepCheckingReport.Visible = True
                    mniCheckRegister.Visible = True
                    If CurrentAccount.Bank IsNot Nothing Then
                        ' Transfers are offered only when the account's bank ID appears in
                        ' listAllowTransferBankIDs. The separator shows on a match even if the
                        ' user lacks the journal-entry role. The loop stops at the first match.
                        For Each item As ListItem In listAllowTransferBankIDs
                            If item.Value = CurrentAccount.Bank.BankID Then
                                sepTransfer.Visible = True
                                If gUsr.CheckRoleProperty("Manage Journal Entries", True) Then
                                    BankTransferToolStripMenuItem.Visible = True
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' A QUAVENO bank always shows the actual balance. Statements and pending
                    ' transactions each also need their own role.
                    If CommonFunctions.BankIsQUAVENO(CurrentAccount.AccountID, False) Then
                        ViewActualBankBalanceToolStripMenuItem.Visible = True
                        If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                            ViewBankStatementToolStripMenuItem.Visible = True
                        End If
                        If gUsr.CheckRoleProperty("View Pending Bank Tranactions", True) Then
                            ViewPendingTransactionsToolStripMenuItem.Visible = True
                        End If
                    End If

                    ' This can set the statement item that the QUAVENO block already set. Items are
                    ' only ever switched on here, so the order of these blocks does not matter.
                    If CommonFunctions.BankIsELMENIA(CurrentAccount.AccountID) Or CommonFunctions.HasBankStatements(CurrentAccount.AccountID) Then
                        If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                            ViewBankStatementToolStripMenuItem.Visible = True
                        End If
                    End If

                    ' An ELMENIA bank also shows the actual balance item, the same as a QUAVENO
                    ' bank does.
                    If CommonFunctions.BankIsELMENIA(CurrentAccount.AccountID) Then
                        ViewActualBankBalanceToolStripMenuItem.Visible = True
                    End If
                End If
            End If
            ' The menu's New, Edit and Delete items mirror the toolbar buttons, which are kept up
            ' to date elsewhere.
            DeleteToolStripMenuItem.Enabled = tsbDelete.Enabled
            NewToolStripMenuItem.Enabled = tsbNew.Enabled
            EditToolStripMenuItem.Enabled = tsbEdit.Enabled
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

    Private Sub ViewReconciliationReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewReconciliationReportsToolStripMenuItem.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' This uses the same bank check and message as reconciliation before opening the prior
            ' reports.
            Dim CurrentAccount As Account = gvMain.GetRow(gvMain.FocusedRowHandle)
            If CurrentAccount.Bank Is Nothing Then
                MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' The prior-reports dialog needs only the account ID and is shown modally; its result
            ' is not used.
            Using frmPRR As New frmPriorReconReports(CurrentAccount.AccountID)

            frmPRR.ShowDialog()
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

#End Region

#Region " Reporting "

    Private Sub mniCheckRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCheckRegister.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' This inner Try shows any error from the report path to the user as a message box.
            ' The outer Catch then sees only errors raised outside it, so those report errors are
            ' never logged as faults.
            Try
                Dim CurrentAccount As Account = gvMain.GetRow(gvMain.FocusedRowHandle)

                ' The options dialog supplies the date range and the ShowVoids flag. Cancel ends
                ' the handler without running a report.
                Using frmCR As New SharedObjects.frmCRReportOptions(False)
                If (frmCR.ShowDialog = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If

                Dim sError As String = ""

                ' The report gets connection parameters built from DT and the user, the client and
                ' account IDs, and a "number name" label such as "1010 Operating". That order is
                ' the reverse of the reconciliation label.
                Dim rpt As New Reports.CheckRegisterReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), mCurrentClient.ClientID, CurrentAccount.AccountID, CurrentAccount.AccountNumber & " " & CurrentAccount.AccountName, frmCR.FromDate, frmCR.ToDate, "Complete Check Register", mCurrentClient.Name, frmCR.ShowVoids)

                ' RunReport returns False and fills sError on failure, and that text is shown. On
                ' success the report opens in the shared viewer.
                If rpt.RunReport(sError) = False Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                End If
                End Using
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

#End Region

#Region "Propagation"

    Private Sub PropagateToToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropagateToToolStripMenuItem.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' Two lists filled in the same order: account numbers for the client picker, and
            ' account IDs for the stored procedure calls.
            Dim sCOANums As New ArrayList
            Dim iAcctIDs As New ArrayList

            ' Every selected row is taken, not just the focused one.
            For Each intR As Integer In gvMain.GetSelectedRows
                Dim CurrentRow As Account = gvMain.GetRow(intR)

                sCOANums.Add(CurrentRow.AccountNumber)
                iAcctIDs.Add(CurrentRow.AccountID)
            Next

            ' With no rows selected, no dialog opens and the user is told to select accounts
            ' first.
            If sCOANums.Count > 0 Then
                Using frmProp As New frmSelectCOAClients(sCOANums)
                If frmProp.ShowDialog = DialogResult.OK Then
                    Dim bComplete As Boolean = True
                    ' With the "all" option, every client row whose tagged DataRow has an Exists
                    ' value that reads False through bNull is processed. Otherwise, only rows
                    ' whose first cell reads True are processed.
                    If frmProp.rAll.Checked Then
                        For Each row As DataGridViewRow In frmProp.dgMain.Rows
                            If Not xNullFunctions.bNull(CType(row.Tag, DataRow)("Exists"), 0, True) Then
                                ' A failed client clears bComplete, but the loop goes on to the
                                ' remaining clients.
                                If Not PropagateAccount(xNullFunctions.iNull(CType(row.Tag, DataRow)("ClientID"), 0, True), iAcctIDs) Then bComplete = False
                            End If
                        Next
                    Else
                        For Each row As DataGridViewRow In frmProp.dgMain.Rows
                            If xNullFunctions.bNull(row.Cells(0).Value, 0, True) Then
                                If Not PropagateAccount(xNullFunctions.iNull(CType(row.Tag, DataRow)("ClientID"), 0, True), iAcctIDs) Then bComplete = False
                            End If
                        Next
                    End If
                    ' This message is shown after every chosen client has been processed, and only
                    ' when no account failed.
                    If bComplete Then MsgBox("Propagation of the selected accounts is complete.", MsgBoxStyle.Information, "Propagation Complete")
                End If
                End Using
            Else
                MsgBox("You must first select one or more accounts to propagate.  Please try again.", MsgBoxStyle.Exclamation, "Selection Error")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

    ''' <summary>
    ''' Makes one stored procedure call per account for a single client, passing client ID, account
    ''' ID and the current user's RefID, for example "EXEC PropagateAccount 12, 345, 7". A failed
    ''' call is shown and the client's remaining accounts are skipped; False is then returned.
    ''' </summary>
    Private Function PropagateAccount(ClientID As Integer, arAcctIDs As ArrayList) As Boolean

        ' Each client is processed independently. The caller combines the per-client results into
        ' one overall success flag.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {ClientID, arAcctIDs}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            Dim sSQL As String = ""
            Dim sError As String = ""

            ' Accounts are sent one at a time in selection order. An empty list makes no calls and
            ' returns True.
            For Each AcctID As Integer In arAcctIDs

                sSQL = "EXEC PropagateAccount " & xNullFunctions.iNull(ClientID, 1, True) & ", " & xNullFunctions.sNull(AcctID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)

                ' ExecuteSQL reports failure through sError rather than by throwing, so sError is
                ' checked after each call.
                DT.ExecuteSQL(sSQL, sError, Nothing)
                If Not String.IsNullOrEmpty(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, "Propagation Error")
                    Return False
                End If

            Next
            ' Reached only when every account call returned no error text.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Function

#End Region

#Region "Events"

    Private Sub gvSearch_DoubleClick(sender As Object, e As EventArgs) Handles gvSearch.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' A negative handle means no data row is focused, so the double-click is ignored.
            If Me.gvSearch.FocusedRowHandle >= 0 Then
                ' The AccountID comes from the underlying DataRowView of the search row and is
                ' passed to SelectAccount.
                SelectAccount(CType(Me.gvSearch.GetRow(Me.gvSearch.FocusedRowHandle), DataRowView).Row.Item("AccountID"))
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    Private Sub gvSearch_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvSearch.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' The toolbar state follows gvMain's focused row. View needs a focused data row, and
            ' Edit also needs the form not to be read-only.
            tsbView.Enabled = gvMain.FocusedRowHandle >= 0
            tsbEdit.Enabled = (gvMain.FocusedRowHandle >= 0) And (Not bReadonly)
            ' When the form is read-only, Delete keeps whatever enabled state it already had.
            If (Not bReadonly) Then
                tsbDelete.Enabled = gvMain.FocusedRowHandle >= 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

#Region "Form"

    Private Sub frmChartofAccounts_Click(sender As Object, e As EventArgs) Handles Me.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' Clicking the form itself hides the search results panel.
            pnlSearchResults.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub


#End Region

    Private Sub frmChartofAccounts_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed


        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim oProcessTimer As Stopwatch = Stopwatch.StartNew

        Try
            ' Detaching this handler means the factory's event no longer holds a reference to the
            ' disposed form and will not call into it when an account is opened from UCAdmin.
            RemoveHandler EventFactory.Factory.OpenAccountFromUCAdmin, AddressOf OpenAccountFromUCAdmin
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oProcessTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oProcessTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

#End Region

End Class
