' Builds the object arrays that fill the central disbursing grids from DataRows, sends the
' settings, account-number and report actions to other forms by raising EventFactory events, and
' runs the transfer-posting flow. In that flow a preview form fills a list of parent transfers, a
' transfer date, a modal result and report HTML. On a result of 1 the report is saved, the
' transfers are grouped into phantom invoices, each invoice is posted under one shared token that
' also collects GL entries, and the merged entries are then posted and validated. Any failure
' rolls the token back, and only a full success or a non-posting result reloads the accounts.
' Every method uses the same timing wrapper: Enter, a stopwatch, Fault then rethrow, and the
' elapsed time logged in Finally.
Imports System.Windows.Forms
Imports System.Reflection
Imports Caliber.Exceptions
Imports APClasses
Imports CaliberData
Imports APFunctions
Imports AlmeVo


Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions"

    ''' <summary>
    ''' Returns one account grid row: account number, name, type name, then the balance formatted as
    ''' currency.
    ''' </summary>
    Private Function LoadDGR(ac As Common_Objects.Account, dr As DataRow) As Object()
        ' The method and its arguments are logged on entry, and the Finally block logs the elapsed
        ' milliseconds whether the body returns or throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {ac, dr}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim al As New ArrayList(New Object() {ac.AccountNumber, ac.AccountName, ac.AccountTypeName})
            With al
                ' The stored balance is shown as is when DebitPositive reads as true and negated
                ' otherwise, so a Balance of 250 on an account where DebitPositive is false
                ' displays as -250. A null balance falls back to 0, and -1 with UseDefault leaves
                ' decimal places, negative style and grouping to the regional settings.
                .Add(FormatCurrency(IIf(xNullFunctions.bNull(dr.Item("DebitPositive"), 0, True), xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing), -xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing)), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            End With

            ' Typing the array as Object lets it be passed directly as the cell values of one grid
            ' row.
            Return al.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Function

    ''' <summary>
    ''' Builds a pending-transfer row in the order amount, client name, payee name, payment date,
    ''' and the grid's columns must follow that order.
    ''' </summary>
    Private Function LoadPendingTransferDGR(dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {dr}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim al As New ArrayList()
            With al
                .Add(FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                .Add(xNullFunctions.sNull(dr.Item("ClientName"), 0, True))
                .Add(xNullFunctions.sNull(dr.Item("PayeeName"), 0, True))
                ' Only the short date string is kept, so the time of day is dropped from the
                ' displayed payment date.
                Dim dt As Date = xNullFunctions.dNull(dr.Item("PaymentDate"), 0, True)
                .Add(dt.ToShortDateString)
            End With
            Return al.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Function

    ''' <summary>
    ''' Builds a pending-payment row of payee name followed by formatted amount, with a null amount
    ''' shown as 0 in currency format.
    ''' </summary>
    Private Function LoadPendingPaymentDGR(dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {dr}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim al As New ArrayList(New Object() {xNullFunctions.sNull(dr.Item("PayeeName"), 0, True)})
            With al
                .Add(FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            End With
            Return al.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Function

#End Region

#Region "Subs"

    ''' <summary>
    ''' Closes the form by setting DialogResult, which for a form shown as a dialog also returns
    ''' Cancel to the caller.
    ''' </summary>
    Private Sub CloseForm()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the settings screen by raising an EventFactory event, leaving the handling to whoever
    ''' listens for it.
    ''' </summary>
    Private Sub CentralDisbursingSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            EventFactory.Factory.RaiseOpenCentralDisbursementSettings()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Raises the event that opens the vendor and client account numbers screen.
    ''' </summary>
    Private Sub VendorClientAccountNumbers()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            EventFactory.Factory.RaiseOpenCDVendorCleintAccountsNumbers()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Raises the event that opens the prior transfer reports screen.
    ''' </summary>
    Private Sub PriorTransferReports()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            EventFactory.Factory.RaiseOpenCDReports()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A double-click on a cell runs the same code as clicking the View toolbar button, so
            ' both paths behave the same way.
            Me.tsbViewDX.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Edit and View are available only while at least one grid row is selected, which
            ' keeps those actions from running without a current row.
            If Me.dgMain.SelectedRows.Count > 0 Then
                Me.tsbEditDX.Enabled = True
                Me.tsbViewDX.Enabled = True
            Else
                Me.tsbEditDX.Enabled = False
                Me.tsbViewDX.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The menu item calls the same Open routine used elsewhere, so its behavior is defined
            ' in one place.
            Open()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The menu item calls the shared Edit routine, like the toolbar path.
            Edit()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the full preview, save, post and validate sequence for central disbursing transfers.
    ''' </summary>
    Private Sub btnViewTransfers_Click(sender As Object, e As EventArgs) Handles btnViewTransfers.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try shows any exception in a message box and does not rethrow it, so the
            ' outer Fault log never sees those errors. Its Finally restores the cursor even when
            ' one of the Exit Sub paths below is taken.
            Try
                Dim err As String = ""
                Dim alParentTransfers As New ArrayList
                Dim dtTransfer As Date
                Dim intModalResult As Integer
                Dim reportHTML As String
                ' The preview form fills alParentTransfers, dtTransfer, intModalResult and
                ' reportHTML through these arguments, and all later steps read their inputs from
                ' them.
                EventFactory.Factory.RaiseOpenCDTransferPreviewForm(mDS, mHiddenGLExpenseAccountID, alParentTransfers, dtTransfer, intModalResult, reportHTML)
                ' Any result other than 1 skips saving and posting completely and goes straight to
                ' reloading the accounts.
                If intModalResult = 1 Then 'assume the User wants to post the transfers.
                    'Save the report.
                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor appear before the long save and post work
                    ' starts.
                    Application.DoEvents()
                    Dim alPhantomAPInvoices As New ArrayList
                    Dim syscontrolid As String = ""
                    ' The report is saved only when at least one parent transfer came back, and it
                    ' is saved before any posting is done.
                    If alParentTransfers.Count > 0 Then
                        Dim param() As OleDb.OleDbParameter = New ArrayList(New OleDb.OleDbParameter() _
                        {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, reportHTML, "@CDReportHTML", ParameterDirection.Input, 0), _
                         AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, Date.Now, "@CDReportDate", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter))
                        ' On failure syscontrolid holds the message shown to the user, and the run
                        ' stops before anything is posted.
                        If Not Globals.DT.ExecuteSP("[SaveCDReport]", param, syscontrolid) Then
                            MsgBox(syscontrolid, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                    'Post the transfers.
                    'Combine parent node that have the same Payee, Payee Type and GL Account.
                    For Each ptInv As Common_Objects.ParentTransferObject In alParentTransfers
                        ' Parent transfers are merged into phantom invoices so that a single
                        ' invoice can carry the payments for one payee.
                        Dim PhantomInv As Common_Objects.PhantomInvoice = Nothing
                        For Each pInv As Common_Objects.PhantomInvoice In alPhantomAPInvoices
                            ' A match requires the same payee ID, the same payee type, and
                            ' CombinePayments set on both sides; no other field is compared.
                            If pInv.PayeeID = ptInv.PayeeID1 And pInv.PayeeType = ptInv.PayeeType And ptInv.CombinePayments And pInv.CombinePayments Then
                                'This parent transferobject and phantoninvoice can be combined (user wants to).
                                PhantomInv = pInv
                                Exit For
                            End If
                        Next
                        ' When no match is found a new invoice is created, and its hidden GL
                        ' account and transfer date come from the parent transfer that created it.
                        ' Parent transfers that merge into it later do not change those values.
                        If PhantomInv Is Nothing Then
                            'This parenttransferobject cannot be combined with any other phantominvoice in the list,
                            'Make a new one.
                            PhantomInv = New Common_Objects.PhantomInvoice
                            PhantomInv.CombinePayments = ptInv.CombinePayments
                            PhantomInv.PayeeID = ptInv.PayeeID1
                            PhantomInv.PayeeType = ptInv.PayeeType
                            'Create a GL row that will balance the debit.
                            'This fields will be the Hidden GL Account for zero account balances.
                            PhantomInv.HiddenExpenseGLAccountID = ptInv.HiddenExpenseGLAccountID
                            PhantomInv.TransferDate = dtTransfer
                            alPhantomAPInvoices.Add(PhantomInv)
                        End If
                        ' Each child row's Tag holds its ChildTransferObject, and only the
                        ' selected children become invoice items. The client IDs on each item come
                        ' from the parent, so one merged invoice can hold items for different
                        ' clients.
                        For Each drchild As DataGridViewRow In ptInv.ChildRows
                            Dim ctInv As Common_Objects.ChildTransferObject = drchild.Tag
                            If ctInv.Selected Then
                                Dim ChildItem As New Common_Objects.PhantomChildItem
                                ChildItem.Amount = ctInv.Amount
                                ChildItem.ClientID = ptInv.ClientID
                                ChildItem.ClientCDAPAccountID = ptInv.ClientCDAPGLAccountID
                                ChildItem.PaymentID = ctInv.PaymentID
                                ChildItem.InvoiceNumber = ctInv.InvoiceNumber
                                PhantomInv.ChildItems.Add(ChildItem)
                            End If
                        Next
                        ' The invoice amount grows by the parent's Total, so two combinable
                        ' parents for payee 7 with totals 100 and 50 give one invoice of 150.
                        PhantomInv.Amount += ptInv.Total
                    Next

                    'Will see if we can post all Phantom Invoices AND their child items
                    Dim strError As String = ""
                    Dim alglEntries As New ArrayList
                    ' Token starts at 0 and is shared by every PostAndSave call so that a single
                    ' rollback can undo everything posted in this run.
                    Dim Token As Integer = 0
                    'Does the Phantom Invoice have child items?
                    For Each piTmp As Common_Objects.PhantomInvoice In alPhantomAPInvoices
                        'Will need a way to separate the two.  That way, the AP Invoice is created and posted.
                        'Save account id, ClientID and ClientCDAPAcctID as precursor to creating glEntries rows later.
                        'This does not take into consideration holding on to the credit amount for later.
                        If piTmp.ChildItems IsNot Nothing Then
                            'Yes it does, Save/Insert and Post the APInvoice
                            If Not piTmp.PostAndSave(Token, alglEntries, strError) Then
                                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                ' The rollback is issued only when the token has become positive,
                                ' that is, after some work has been recorded under it.
                                If Token > 0 Then
                                    err = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(Token, 1, True)
                                    Globals.DT.ExecuteSQL(err, strError, Nothing)
                                End If
                                Me.Cursor = Cursors.Default
                                Application.DoEvents()
                                ' A failed invoice ends the run before any GL entries are combined
                                ' or posted. Everything recorded under the token, if one was
                                ' taken, is rolled back here, and LoadAccounts is skipped.
                                Exit Sub
                            End If
                        End If
                    Next
                    'Combine GL Entries
                    If alglEntries.Count > 0 Then
                        'Loop through and combine the credit and debit transactions.
                        Dim alglCombined As New ArrayList
                        ' GL entries gathered from all invoices are merged before posting so that
                        ' each account, cost center and side ends up as one entry.
                        For Each gle As GeneralLedgerEntry In alglEntries
                            'Check to see if there's already a GL ENTRY in the collection
                            'that is the same AccountID and Credit/Debit.
                            Dim blnCombine As Boolean = False
                            For Each glCombined As GeneralLedgerEntry In alglCombined
                                ' Entries match on the Debit flag, AccountID and CostCenterID, and
                                ' the amount is added to the entry already kept. For example,
                                ' debits of 40 and 60 on account 12, cost center 3 become one
                                ' debit of 100.
                                If glCombined.Debit = gle.Debit And glCombined.AccountID = gle.AccountID And glCombined.CostCenterID = gle.CostCenterID Then
                                    'Combine
                                    glCombined.Amount += gle.Amount
                                    blnCombine = True
                                End If
                            Next
                            If Not blnCombine Then
                                'Add new instance.
                                alglCombined.Add(gle)
                            End If
                        Next
                        ' From here on only the merged list is used; when no GL entries were
                        ' collected, posting and validation are skipped and the accounts are
                        ' reloaded.
                        alglEntries = alglCombined
                        ' If posting fails, the token is rolled back and the run ends without
                        ' validating, and the accounts are not reloaded.
                        If Not Globals.DT.PostGLEntries(alglEntries, strError) Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            ' Unlike the invoice loop, this path issues the rollback without first
                            ' checking that the token is positive.
                            err = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(Token, 1, True)
                            Globals.DT.ExecuteSQL(err, strError, Nothing)
                            Exit Sub
                        Else
                            ' Validation confirms the token once the GL entries are posted; a
                            ' failed validation rolls back everything recorded under the token.
                            If Not Globals.DT.ValidateAndConfirmToken(Token, False, strError) Then
                                'Something went wrong during posting the APInvoice (could have been do to postglentry)
                                'Rollback the transaction!
                                err = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(Token, 1, True)
                                ' When the rollback itself fails, the user is told the transaction
                                ' could not be rolled back and the run ends.
                                If Not Globals.DT.ExecuteSQL(err, strError, Nothing) Then
                                    MsgBox("There was an error validating this transaction and it could not be rolled back.  " & strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                                ' Reaching this line means the rollback succeeded, so the message
                                ' says the process was aborted rather than left partly posted.
                                MsgBox("There was an error validating this transaction and it has been rolled back.  The process will be aborted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                'Refresh the grid
                'Reload the accounts.
                LoadAccounts()
            Catch ex As Exception
                ' Exceptions from the preview, save or post steps are shown to the user and
                ' swallowed, so LoadAccounts does not run after them.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Finally
                ' Restoring the default cursor here covers the normal path, every Exit Sub path
                ' and the exception path.
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The Close button goes through CloseForm, so closing always sets a DialogResult of
            ' Cancel.
            CloseForm()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

#End Region

End Class
