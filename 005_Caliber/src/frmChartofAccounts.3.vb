' Loads a client's chart of accounts into the COA grid. LoadForm waits for any running load to
' stop, covers the grid with a progress label and starts a new bwLoad. LoadAccounts fills dsA from
' a stored procedure, and LoadAccountData walks root accounts and their direct children, adding
' rows through helpers that move the work onto the UI thread with Invoke. It checks bwLoad's
' cancellation flag between rows, so a later LoadForm call can stop it. It also counts bank-linked
' accounts per bank in listAllowTransferBankIDs, keeping banks with two or more, and queues
' integration-partner accounts in _prefetchingAccounts.
Imports Caliber.Base
Imports Common_Objects
Imports Common_Objects.Common_Functions
Imports ControlsLib
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Caliber.BankingIntegration
Imports Caliber.BankingIntegration.Models
Imports Common_Objects.Models.Billing
Imports Newtonsoft.Json
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports Common_Objects.Utility
Imports Serilog

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

#Region " COA TAB "

    ''' <summary>
    ''' When the form is entered (clicked onto), remove all items that are selected by default (by design).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmChartofAccounts_Activated(sender As Object, e As EventArgs) Handles Me.Enter
        ' bIsFirst makes this clear the grid's default selection on the first Enter only; later
        ' entries keep whatever the user selected.
        If bIsFirst Then
            gvCOA.ClearSelection()
            bIsFirst = False
        End If
    End Sub

    Public Sub LoadForm(ByRef clnt As Client)
        mCurrClient = clnt
        mCurrClientID = clnt.ClientID

        ' Any earlier load must finish before the data source is rebuilt. DoEvents keeps the UI
        ' thread pumping, because the worker's row helpers call Invoke, which blocks until the UI
        ' thread runs them; a plain wait here would deadlock.
        If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
            If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
            Do While bwLoad.IsBusy
                Application.DoEvents()
            Loop
        End If
        CreateDataSource()

        ' Copying dgMain's location and size makes the label cover the grid exactly while rows are
        ' being added.
        With lblProgress
            .Location = dgMain.Location
            .Size = dgMain.Size
            .Visible = True
            .BringToFront()
        End With
        lblProgress.Refresh()

        ' bwLoad has Handles clauses, so assigning a new worker re-attaches them and
        ' RunWorkerCompleted fires for this worker.
        bwLoad = New BackgroundWorker()
        bwLoad.WorkerSupportsCancellation = True

        bwLoad.RunWorkerAsync()
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        dgMain.SetProperties()

        gvCOA.ClearSelection()

        lblProgress.Visible = False
    End Sub

    ''' <summary>
    ''' Returns Nothing, not an empty sequence, when no statements were prefetched for the account,
    ''' so callers must check for Nothing.
    ''' </summary>
    Private Function GetPrefetchedStatement(accountId As String) As IEnumerable(Of BankStatementResponse)
        If Me._preloadAccountStatements.ContainsKey(accountId) Then
            Return Me._preloadAccountStatements(accountId)
        Else
            Return Nothing
        End If
    End Function

    Private Sub LoadAccounts()
        Dim strTemp As String = String.Empty
        Dim clientID As Integer = 0
        dsA = New DataSet

        clientID = Me.mCurrClientID
        ' The client id is concatenated into the EXEC text. The result lands in table Accounts of
        ' a fresh dsA, which LoadAccountData reads.
        Dim strSproc As String = "EXEC LoadChartOfAccountsWithFY " & xNullFunctions.iNull(clientID, 1)

        DT.SelectFill(strSproc, "Accounts", dsA, strTemp)

        LoadAccountData()
    End Sub

    Private Sub LoadAccountData()
        Try
            Dim accts As ArrayList
            Dim row As DataRow

            'Prepare DataGrid to have data added to it...
            If bwLoad Is Nothing OrElse bwLoad.CancellationPending Then Return
            ClearDGRows_THREADSAFE(dgMain)

            'Load all the ROOT Accounts (ParentID = 0) into the dgMain Datagrid...
            Dim objAcct As Account
            ' Roots are accounts whose ParentID is 0 or null, taken in AccountNumber order, which
            ' sets the grid's row order.
            For Each row In dsA.Tables("Accounts").Select("ParentID = 0 OR ParentID IS NULL", "AccountNumber")
                If bwLoad.CancellationPending Then Return
                Application.DoEvents()

                objAcct = New Account(row, DT.ConnectionString, DT.URL, DT.ConnectionType)
                ' The same as: not hiding inactive accounts, or the account is active.
                If (mSettings.HideInactiveAccounts And objAcct.Active) Or Not mSettings.HideInactiveAccounts Then
                    ' Each bank's Tag counts the accounts linked to it. Sub-accounts add to the
                    ' same counts, and the tally is checked after the loop.
                    If xNullFunctions.iNull(row("BankID"), 0) > 0 AndAlso objAcct.IsBankLink Then
                        objAcct.LoadBank(xNullFunctions.iNull(row("BankID"), 0))
                        Dim isAdded As Boolean = False
                        For Each bankItem In listAllowTransferBankIDs
                            If bankItem.Value = objAcct.Bank.BankID Then
                                bankItem.Tag = iNull(bankItem.Tag, 0) + 1
                                isAdded = True
                                Exit For
                            End If
                        Next
                        If isAdded = False Then
                            Dim tempItem As New ListItem(objAcct.Bank.Name, objAcct.Bank.BankID)
                            tempItem.Tag = 1
                            listAllowTransferBankIDs.Add(tempItem)
                        End If
                        ' An account is queued for prefetch only once per AccountID, even if the
                        ' load runs again.
                        If CommonFunctions.IsBankIntegrationPartner(objAcct.AccountID) AndAlso objAcct.Bank IsNot Nothing AndAlso objAcct.Bank.IsBankIntegrationV2() AndAlso Not _prefetchingAccounts.Any(Function(pfa) pfa.AccountID = objAcct.AccountID) Then
                            _prefetchingAccounts.Add(objAcct)
                        End If
                    End If

                    ' Root rows are added only while colBalance is visible. Income and expense
                    ' accounts show their fiscal-year balance when tsbZeroByFiscalYear is checked.
                    If colBalance.Visible Then
                        Dim parentBalance As Decimal = objAcct.Balance
                        If objAcct.IsIncomeExpense And tsbZeroByFiscalYear.Checked Then parentBalance = objAcct.FYBalance

                        If objAcct.Active Or Not tsbHideShow.Checked Then
                            ' The array order must match the COA table's column order, because
                            ' CreateDGRow_THREADSAFE copies by index. The last column holds the
                            ' Account object. A credit-positive account with a Balance of 250
                            ' shows as -250.
                            CreateDGRow_THREADSAFE(dgMain, _
                                                   New Object() {objAcct.AccountNumber, _
                                                                 objAcct.AccountName, _
                                                                 objAcct.CategoryName, _
                                                                 objAcct.AccountTypeName, _
                                                                 IIf(objAcct.DebitPositive = True, parentBalance, decimal.Negate(parentBalance)), _
                                                                 objAcct})
                        End If
                    End If

                    If dsA.Tables("Accounts") IsNot Nothing Then
                        Dim r As DataRow
                        ' Only direct children of each root are selected, so deeper descendants
                        ' never reach the grid.
                        For Each r In dsA.Tables("Accounts").Select("ParentID = " & xNullFunctions.iNull(objAcct.AccountID, 1))
                            If bwLoad.CancellationPending Then Return
                            Application.DoEvents()
                            ' A root is marked as having sub-accounts as soon as one child row is
                            ' found.
                            objAcct.HasSubAccounts = True

                            Dim acctSub As New Account(r, DT.ConnectionString, DT.URL, DT.ConnectionType)

                            If xNullFunctions.iNull(r("BankID"), 0) > 0 AndAlso acctSub.IsBankLink Then
                                acctSub.LoadBank(xNullFunctions.iNull(r("BankID"), 0))
                                ' Errors while counting a child's bank are ignored, so the child
                                ' row is still added.
                                Try
                                    Dim isAdded As Boolean = False
                                    For Each bankItem In listAllowTransferBankIDs
                                        If bankItem.Value = acctSub.Bank.BankID Then
                                            bankItem.Tag = iNull(bankItem.Tag, 0) + 1
                                            isAdded = True
                                            Exit For
                                        End If
                                    Next
                                    If isAdded = False Then
                                        Dim tempItem As New ListItem(acctSub.Bank.Name, acctSub.Bank.BankID)
                                        tempItem.Tag = 1
                                        listAllowTransferBankIDs.Add(tempItem)
                                    End If
                                Catch ex As Exception
                                End Try
                            End If

                            Dim balance As Decimal = acctSub.Balance

                            If acctSub.IsIncomeExpense And tsbZeroByFiscalYear.Checked Then balance = acctSub.FYBalance

                            ' Children are filtered only by tsbHideShow. The HideInactiveAccounts
                            ' setting applies through their parent.
                            If acctSub.Active Or Not tsbHideShow.Checked Then
                                ' The child's name is shown as "Parent:  Child" so it reads under
                                ' its root.
                                CreateDGRow_THREADSAFE(dgMain, _
                                                       New Object() {acctSub.AccountNumber, _
                                                                     objAcct.AccountName & ":  " & acctSub.AccountName, _
                                                                     acctSub.CategoryName, _
                                                                     acctSub.AccountTypeName, _
                                                                     IIf(acctSub.DebitPositive = True, balance, decimal.Negate(balance)), _
                                                                     acctSub})
                            End If
                        Next r
                    End If
                End If
            Next row
            ' Banks with a count below 2 are removed. Example: if accounts A and B link to bank 5
            ' and C links to bank 9, bank 5 (count 2) stays and bank 9 (count 1) goes. Removals
            ' are collected first because changing a list while iterating over it with For Each
            ' throws.
            accts = New ArrayList
            For Each item In listAllowTransferBankIDs
                If iNull(item.Tag, 0) < 2 Then
                    accts.Add(item)
                End If
            Next
            For Each acc As ListItem In accts
                listAllowTransferBankIDs.Remove(acc)
            Next
            dgMain.SetProperties()
        Catch ex As Exception
            ' On any error, rows added so far stay in the grid and the user is told that the load
            ' was incomplete.
            Log.Error(ex, "Chart of accounts load failed")
            MessageBox.Show("The chart of accounts could not be loaded completely.", "Chart of Accounts", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each helper calls itself again through Invoke when called off the UI thread, and does the
    ''' work only on the UI thread. Invoke is synchronous, so the caller waits.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(dg As BMDataGridView)
        Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
        If dg.InvokeRequired Then
            Invoke(d, New Object() {dg})
        Else
            ' Clearing the COA table empties the bound view; dg itself is used only for the thread
            ' check.
            mCOASource.Tables("COA").Rows.Clear()
            gvCOA.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Returns the same grid instance; the Invoke only ensures it is read on the UI thread.
    ''' </summary>
    Private Function GetDG_THREADSAFE(dg As DJDataGridView) As DJDataGridView
        Dim returnDG As DJDataGridView
        If dg.InvokeRequired Then
            Dim d As New DEL_GetDG(AddressOf GetDG_THREADSAFE)
            returnDG = Invoke(d, New Object() {dg})
        Else
            returnDG = dg
        End If
        Return returnDG
    End Function

    Private Sub CreateDGRow_THREADSAFE(dg As BMDataGridView, obj() As Object)
        Try
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            If dg.InvokeRequired Then
                Invoke(d, New Object() {dg, obj})
            Else
                ' A new row takes obj's values by column position. An array longer than the table
                ' raises an error, which the Catch below swallows, so that row is skipped.
                Dim COARow As DataRow = mCOASource.Tables("COA").NewRow
                For i As Integer = 0 To obj.Length - 1
                    COARow(i) = obj(i)
                Next
                mCOASource.Tables("COA").Rows.Add(COARow)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetTag_THREADSAFE(dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, obj As Object)
        Dim d As New DEL_SetTag(AddressOf SetTag_THREADSAFE)
        If dg.InvokeRequired Then
            Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.Tag = obj
        End If
    End Sub

    ''' <summary>
    ''' The thread check uses the tool strip because a ToolStripItem is not a Control and has no
    ''' InvokeRequired of its own.
    ''' </summary>
    Private Sub SetToolStripItemEnabled_THREADSAFE(ts As DJToolStrip, tsb As ToolStripItem, enabled As Boolean)
        Dim d As New DEL_SetToolStripItemEnabled(AddressOf SetToolStripItemEnabled_THREADSAFE)
        If ts.InvokeRequired Then
            Invoke(d, New Object() {ts, tsb, enabled})
        Else
            tsb.Enabled = enabled
        End If
    End Sub

#End Region

End Class
