' Handles the toolbar and menu actions of the chart of accounts form: printing the grid as a
' report, toggling whether inactive accounts are hidden, switching income/expense balances between
' fiscal-year and running totals, propagating the listed accounts to other clients, opening a bank
' transfer and reading a cached setting flag. Every method follows the same frame: it logs entry,
' starts a stopwatch, logs and rethrows any escaping exception, and logs elapsed time in Finally.
' The two toggles store their state in mSettings and call SaveSettings, but skip reloading or
' saving while mIsLoading is set. Propagation flows from the click handler, which gathers accounts
' from the grid, through a client picker dialog, to PropagateAccount, which runs once per chosen
' client.
Imports System.Reflection
Imports Common_Objects

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

#Region "Member Variables"
#End Region

#Region "Events"


#Region "Menu Item Events"
    ''' <summary>
    ''' The inner Try catches any failure while building or showing the report and only shows it in
    ''' a message box, so such errors are never rethrown or logged as faults.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim result As Boolean
        Dim msg As String
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim Title As String = ""

                If mCurrClient Is Nothing Then
                    Title = "Master Chart of Accounts List"
                Else
                    Title = mCurrClient.Name & " Chart of Accounts List"
                End If

                ' The title falls back to the master list wording when no client is loaded;
                ' connection details come from Globals.DT together with gUsr.
                Dim report As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), dgMain, Title, "", 2, mCurrClientID)

                msg = ""
                ' RunReport reports failure by returning False and filling msg, which is cleared
                ' first so a stale message can't be shown.
                result = report.RunReport(msg)

                If result = False Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(report, False)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub


    ''' <summary>
    ''' The caption always offers the opposite action: when checked, inactive accounts are hidden,
    ''' so the button reads "Show Inactive Accounts".
    ''' </summary>
    Private Sub tsbHideShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHideShow.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim RowIndex As Integer

            mSettings.HideInactiveAccounts = tsbHideShow.Checked

            If tsbHideShow.Checked Then
                tsbHideShow.Text = "Show Inactive Accounts"

            Else
                tsbHideShow.Text = "Hide Inactive Accounts"
            End If

            For RowIndex = 0 To gvCOA.RowCount - 1
            Next

            ' While the form is loading only the setting and caption change; the data reload and
            ' settings save wait until loading has finished.
            If Not mIsLoading Then
                LoadAccountData()
                SaveSettings()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the Balance cell of income/expense rows in place, without reloading data, choosing
    ''' FYBalance when checked and the running Balance otherwise.
    ''' </summary>
    Private Sub tsbZeroByFiscalYear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZeroByFiscalYear.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim RowIndex As Integer
            Dim currAcct As Account

            mSettings.ZeroBalanceByFiscalYear = tsbZeroByFiscalYear.Checked

            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Try
                If tsbZeroByFiscalYear.Checked Then
                    tsbZeroByFiscalYear.Text = "Show Running Balance of Income/Expense Accounts"
                Else
                    tsbZeroByFiscalYear.Text = "Show Fiscal Year Balance of Income/Expense Accounts"
                End If

                tsbZeroByFiscalYear.ToolTipText = tsbZeroByFiscalYear.Text

                ' Exit Sub inside the Try still runs both Finally blocks, so the cursor is
                ' restored and the time is logged, but settings are not saved during loading.
                If mIsLoading Then Exit Sub

                For RowIndex = 0 To gvCOA.RowCount - 1
                    ' Each grid row's Tag column holds its Account object; the cast assumes that.
                    currAcct = CType(gvCOA.GetDataRow(RowIndex).Item("Tag"), Account)

                    If currAcct.IsIncomeExpense Then
                        If tsbZeroByFiscalYear.Checked Then
                            ' Credit-positive accounts show a negated value, e.g. an FYBalance of
                            ' 250 on an account whose DebitPositive is False is shown as -250.
                            gvCOA.SetRowCellValue(RowIndex, "Balance", IIf(currAcct.DebitPositive, currAcct.FYBalance, Decimal.Negate(currAcct.FYBalance)))
                        Else
                            gvCOA.SetRowCellValue(RowIndex, "Balance", IIf(currAcct.DebitPositive, currAcct.Balance, Decimal.Negate(currAcct.Balance)))
                        End If
                    End If
                Next

                ' Refresh after the cell edits so the grid redraws, then persist the new toggle
                ' state.
                gvCOA.RefreshData()
                SaveSettings()
            Catch ex As Exception
                ' Errors here are shown to the user instead of being rethrown, so the outer fault
                ' logging does not see them.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Finally
                Cursor = Cursors.Default
                Application.DoEvents()
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Gathers every row currently in gvCOA, not only selected rows, into two lists kept parallel
    ''' by index: account numbers go to the client picker and account IDs go to PropagateAccount.
    ''' </summary>
    Private Sub PropagateToToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PropagateToToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim arCOAs As ArrayList
        Dim arAcctIDs As ArrayList
        Dim RowIndex As Integer
        Dim currAcct As Account
        Dim frmClients As frmSelectCOAClients
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            arCOAs = New ArrayList
            arAcctIDs = New ArrayList

            For RowIndex = 0 To gvCOA.RowCount - 1
                currAcct = CType(gvCOA.GetDataRow(RowIndex).Item("Tag"), Account)
                arCOAs.Add(currAcct.AccountNumber)
                arAcctIDs.Add(currAcct.AccountID)
            Next

            ' An empty grid yields no accounts and shows the selection error instead of the
            ' picker.
            If arCOAs.Count > 0 Then
                frmClients = New frmSelectCOAClients(arCOAs)

                If frmClients.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' With rAll checked, every listed client whose Exists value is not true
                    ' receives the accounts; otherwise only rows whose first cell is ticked do.
                    If frmClients.rAll.Checked Then
                        For Each row As DataGridViewRow In frmClients.dgMain.Rows
                            If Not bNull(CType(row.Tag, DataRow).Item("Exists"), 0, True) Then
                                PropagateAccount(iNull(CType(row.Tag, DataRow).Item("ClientID"), 0, True), arAcctIDs)
                            End If
                        Next
                    Else
                        For Each row As DataGridViewRow In frmClients.dgMain.Rows
                            If bNull(row.Cells(0).Value, 0, True) Then
                                PropagateAccount(iNull(CType(row.Tag, DataRow).Item("ClientID"), 0, True), arAcctIDs)
                            End If
                        Next
                    End If

                    ' Shown only after all clients are processed; an exception from
                    ' PropagateAccount stops the remaining clients and rethrows before this point.
                    MsgBox("Propagation of the selected accounts is complete.", MsgBoxStyle.Information, "Propagation Complete")
                End If
            Else
                MsgBox("You must first select one or more accounts to propagate.  Please try again.", MsgBoxStyle.Exclamation, "Selection Error")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub


    ''' <summary>
    ''' Runs the PropagateAccount stored procedure once per account ID for one client, passing the
    ''' current user's RefID.
    ''' </summary>
    Private Sub PropagateAccount(ByVal ClientID As Integer, ByVal arAcctIDs As ArrayList)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {ClientID, arAcctIDs}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim errmsg As String = ""
            Dim sql As String = ""
            Dim iAcctId As Integer

            For Each iAcctId In arAcctIDs
                ' Each call is a separate statement, so accounts propagated before a failure stay
                ' propagated.
                sql = "EXEC PropagateAccount " & iNull(ClientID, 1, True) & ", " & sNull(iAcctId, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                errmsg = ""
                Globals.DT.ExecuteSQL(sql, errmsg, Nothing)
                ' ExecuteSQL signals failure through errmsg; any non-empty text aborts the loop by
                ' throwing.
                If errmsg <> "" Then Throw New ApplicationException(errmsg)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub


#End Region

#Region "Form Events"
    ''' <summary>
    ''' Detaching from the shared EventFactory event keeps it from calling back into this form after
    ''' disposal.
    ''' </summary>
    Private Sub frmChartofAccounts_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            RemoveHandler EventFactory.Factory.OpenAccountFromUCAdmin, AddressOf OpenAccountFromUCAdmin
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' While the progress label is shown it is kept the same size as dgMain as the form resizes.
    ''' </summary>
    Private Sub frmChartofAccounts_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            If lblProgress.Visible Then
                lblProgress.Size = dgMain.Size
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Opens a bank transfer for the Account of the first selected row and does nothing when no row
    ''' is selected.
    ''' </summary>
    Private Sub BankTransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankTransferToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim frm As frmBankTransfer
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            If gvCOA.SelectedRowsCount > 0 Then
                frm = New frmBankTransfer(mCurrClientID, CType(gvCOA.GetDataRow(gvCOA.GetSelectedRows(0)).Item("Tag"), Account))

                ' After a confirmed transfer the accounts are reloaded, then the hide/show handler
                ' is rerun so the inactive filter is reapplied and settings saved when not
                ' loading.
                If frm.ShowDialog = DialogResult.OK Then
                    LoadAccounts()
                    tsbHideShow_CheckedChanged(sender, e)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the DalviTec_Beta setting as a Boolean, cached in the nullable mDalviTecFlag so the
    ''' setting is read at most once after it succeeds.
    ''' </summary>
    Private Function LanbeDexBeta() As Boolean
        Dim val As String = Nothing
        Dim userModID As String = Nothing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            If mDalviTecFlag IsNot Nothing Then
                Return mDalviTecFlag.Value
            End If

            Try
                Globals.DT.GetSettingValue("DalviTec_Beta", val, userModID)
                ' A blank value gives False; otherwise the comparison ignores case, so "TRUE"
                ' gives True but " true" with a space gives False.
                mDalviTecFlag = If(String.IsNullOrWhiteSpace(val), False, val.ToLower = "true")
            Catch ex As Exception
                ' do nothing here and just return false, val probably isn't a boolean
            End Try
            ' If reading the setting threw, the flag stays Nothing, False is returned and the next
            ' call tries to read the setting again.
            Return mDalviTecFlag.GetValueOrDefault()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Function

End Class
