' Reverses posted central-disbursing transfers, keeps the form in front, paints its gradient
' background, and routes toolbar and popup menu clicks to the form's action methods. Every handler
' has the same shape: it logs entry with its arguments under the "AP.Central Disbursing" category,
' starts a stopwatch, runs its body, logs and rethrows any exception, and logs the elapsed time in
' Finally. The reversal hands the form's shared dataset mDS to a picker dialog. For each chosen
' payment it loads the original GL rows, takes a token, posts a balancing pair of entries under
' that token, confirms the token and rolls back the invoice. It then refreshes the accounts with
' LoadAccounts.
Imports APVBCentralDispersing
Imports ThemeTools
Imports CaliberData
Imports AlmeVo
Imports SharedObjects
Imports System.Reflection
Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Member Variables"

#End Region

#Region "Form Events"


    ''' <summary>
    ''' Reverses each payment picked in the posted-transfers dialog. For each payment the order is
    ''' fixed: load the GL rows, get a token, post two entries under it, confirm the token, then
    ''' roll back the invoice. Each step needs the one before it, because the entries carry the
    ''' token's ID and the invoice is handled only after confirmation.
    ''' </summary>
    Private Sub btnViewProcessedTransfers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewProcessedTransfers.Click
        ' Logs entry with sender and event args under the form's category; the matching
        ' elapsed-time entry is written in the outer Finally.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            Try
                Dim SQL As String = ""
                ' The dialog receives the form's dataset mDS; if it is not closed with OK, nothing
                ' below runs and the cursor is reset.
                Dim f As New frmPostedTransfers(mDS)
                Dim bPostedTransfers As Boolean = False
                If f.ShowDialog = DialogResult.OK Then
                    ' The inner Finally sets the cursor back to Default, so it is restored on
                    ' success, on a GoTo exit and on an exception.
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()

                    For Each cdp As APVBCentralDispersing.CDPayment In f.SelectedPayments
                        ' Set on the first selected payment, so LoadAccounts runs once the loop
                        ' ends or is left by GoTo, even if that first payment fails. An empty
                        ' selection skips the refresh.
                        bPostedTransfers = True

                        Dim sError As String = ""
                        Dim xParams As New ArrayList
                        Dim TID As Integer = 0
                        ' The payment's GLTransactionID selects the rows that LoadGLEntries fills
                        ' into table "GLE" of a fresh dataset.
                        xParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, cdp.GLTransactionID, "@GLTransactionID", ParameterDirection.Input))
                        Dim Params As OleDb.OleDbParameter() = xParams.ToArray(GetType(OleDb.OleDbParameter))
                        Dim ds As New DataSet
                        ' A failed load ends the batch before any token is taken, so nothing is
                        ' posted for this payment.
                        If Not Globals.DT.ExecuteSPFill("[LoadGLEntries]", Params, "GLE", ds, sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                            ' Jumps past the rest of the selection to LoadAccounts. Payments
                            ' already handled earlier in the loop stay reversed.
                            GoTo Outahere
                        End If

                        SQL = "EXEC GetTransactionConfirmationToken"
                        Globals.DT.SelectScalarInteger(SQL, TID, sError)
                        ' A zero token counts as failure, and sError shows whatever message
                        ' SelectScalarInteger set.
                        If TID = 0 Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo Outahere
                        End If
                        'A GL Entry has an Account ID, Description, Debit, and Amount
                        'We also reverse the GL entry that reconciles the AP account.

                        Dim pGeNewGLE As GeneralLedgerEntry = Nothing
                        ' pGeNewGLE holds the row whose account, text and date the new debit
                        ' reuses; pGeNewGLE_reverse holds the row that becomes the new credit
                        ' line.
                        Dim pGeNewGLE_reverse As GeneralLedgerEntry = Nothing
                        ' Only two rows are kept. The first row whose bNull(Debit) is False
                        ' becomes pGeNewGLE. Each row whose bNull(Debit) is True replaces
                        ' pGeNewGLE_reverse, until both are set and the loop exits; later rows are
                        ' ignored.
                        For Each dr As DataRow In ds.Tables("GLE").Rows
                            If xNullFunctions.bNull(dr("Debit")) = False And pGeNewGLE Is Nothing Then
                                pGeNewGLE = New GeneralLedgerEntry(dr)

                            ElseIf xNullFunctions.bNull(dr("Debit")) Then
                                ' The copied row is reset into a new credit line with Amount zero,
                                ' ClientID -1, cost center 0, GLID 0, Source 1, the new token as
                                ' TransactionID and a "[REVERSAL] - " prefix. The zero Amount is
                                ' filled in after the debit is built.
                                pGeNewGLE_reverse = New GeneralLedgerEntry(dr)
                                pGeNewGLE_reverse.AccountID = xNullFunctions.iNull(dr("AccountID"))
                                pGeNewGLE_reverse.Amount = 0
                                pGeNewGLE_reverse.ClientID = -1
                                pGeNewGLE_reverse.CostCenterID = 0
                                pGeNewGLE_reverse.Debit = False
                                pGeNewGLE_reverse.Description = "[REVERSAL] - " & xNullFunctions.sNull(dr("Description"))
                                pGeNewGLE_reverse.GLID = 0
                                pGeNewGLE_reverse.LongDescription = xNullFunctions.sNull(dr("LongDescription"))
                                pGeNewGLE_reverse.PostingDate = xNullFunctions.dNull(dr("PostingDate"))
                                pGeNewGLE_reverse.Source = 1
                                pGeNewGLE_reverse.TransactionID = TID

                            End If
                            If pGeNewGLE IsNot Nothing And pGeNewGLE_reverse IsNot Nothing Then Exit For

                        Next

                        ' With no GL row that has a null Debit, nothing is posted and the invoice
                        ' is not rolled back for this payment.
                        If pGeNewGLE_reverse IsNot Nothing Then '' A GL needs to be reversed
                            Dim GLList As New ArrayList
                            ' This is the debit half of the pair. Its amount is the payment's
                            ' Amount rather than a value from the loaded rows.
                            Dim gl As New GeneralLedgerEntry
                            ' The debit gives back what the transfer credited: the account of its credit line (the
                            ' payment's own AccountID is the bank its check is drawn on).
                            gl.AccountID = If(pGeNewGLE IsNot Nothing, pGeNewGLE.AccountID, cdp.AccountID)
                            gl.Amount = cdp.Amount
                            gl.ClientID = -1
                            gl.CostCenterID = 0
                            gl.Debit = True
                            ' Description and posting date come from the pGeNewGLE row when one
                            ' was found, else from the credit line. The credit line's Description
                            ' already carries the "[REVERSAL] - " prefix, so the prefix is not
                            ' doubled.
                            If pGeNewGLE IsNot Nothing Then
                                gl.Description = "[REVERSAL] - " & pGeNewGLE.Description
                                gl.PostingDate = pGeNewGLE.PostingDate
                            ElseIf pGeNewGLE_reverse IsNot Nothing Then
                                gl.Description = pGeNewGLE_reverse.Description
                                gl.PostingDate = pGeNewGLE_reverse.PostingDate
                            End If

                            gl.GLID = 0
                            ' Without a pGeNewGLE row, LongDescription keeps whatever a new
                            ' GeneralLedgerEntry holds.
                            If pGeNewGLE IsNot Nothing Then
                                gl.LongDescription = pGeNewGLE.LongDescription
                            End If
                            gl.Source = 1
                            gl.TransactionID = TID
                            GLList.Add(gl)
                            ' The credit line started at zero, so after this both lines equal the
                            ' payment amount and the pair balances. For a payment of 250.00, the
                            ' list holds a debit of 250.00 followed by a credit of 250.00, both
                            ' under token TID.
                            pGeNewGLE_reverse.Amount += gl.Amount
                            GLList.Add(pGeNewGLE_reverse)
                            ' Both entries go to PostGLEntries in one call, debit first.
                            If Not Globals.DT.PostGLEntries(GLList, sError) Then
                                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                                GoTo Outahere
                            End If

                            ' If the token cannot be confirmed, RollbackGLTransactions is run for
                            ' TID and the batch stops; the invoice rollback below is not reached
                            ' for this payment.
                            If Not Globals.DT.ValidateAndConfirmToken(TID, False, sError) Then
                                SQL = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(TID, 1)
                                If Not Globals.DT.ExecuteSQL(SQL, sError) Then
                                    ' The two messages tell the user whether the rollback itself
                                    ' succeeded; either way the batch ends.
                                    MsgBox("There was an error validating this transaction and it could not be rolled back.  " & sError, MsgBoxStyle.Exclamation, gBrandName)
                                    GoTo Outahere
                                End If
                                MsgBox("There was an error validating this transaction and it has been rolled back.  The process will be aborted.", MsgBoxStyle.Information, gBrandName)
                                GoTo Outahere
                            End If

                            Dim ARParams As New ArrayList
                            ' The invoice is handed back only after the GL reversal is confirmed:
                            ' cdp.ID identifies it and the current user's RefID is passed as
                            ' @UserID.
                            ARParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, cdp.ID, "@CDInvoiceID", ParameterDirection.Input))
                            ARParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
                            Dim ARParamsArray As OleDb.OleDbParameter() = ARParams.ToArray(GetType(OleDb.OleDbParameter))


                            ' A failure here comes after the GL pair has been posted and
                            ' confirmed, and this method does not undo that pair.
                            If Not Globals.DT.ExecuteSP("[RollBackCDInvoice]", ARParamsArray, sError) Then
                                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                                GoTo Outahere
                            End If
                        End If

                    Next
' Reached both when the loop finishes and from each failing step above; only the account refresh
' follows.
Outahere:
                    If bPostedTransfers Then
                        LoadAccounts()
                    End If
                End If

            Catch ex As Exception
                ' Exceptions raised during the reversal are shown to the user and not rethrown, so
                ' the outer Fault logger does not see them.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Finally
                ' DoEvents lets the cursor change show before control returns.
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End Try
        Catch ___ex As Exception
            ' Fault records the exception and Throw rethrows it unchanged, so callers keep the
            ' original stack; the timing log still runs in Finally.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            ' Elapsed time is logged on every exit path, including exceptions.
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Each focus gain brings the form to the front; Load and LostFocus below do the same.
    ''' </summary>
    Private Sub frmCentralDisbursing_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            Me.BringToFront()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Loading brings the form in front of the windows already open.
    ''' </summary>
    Private Sub frmCentralDisbursing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            Me.BringToFront()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Losing focus also calls BringToFront, so the form comes back above other windows whenever
    ''' focus leaves it.
    ''' </summary>
    Private Sub frmCentralDisbursing_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            Me.BringToFront()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the gradient over the whole client rectangle on every paint, using the graphics in
    ''' the event args.
    ''' </summary>
    Private Sub frmCentralDisbursing_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub
#Region "Menu Commands"

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try

        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' This toolbar handler and the popup handlers that follow only forward the click to a form
    ''' method, inside the same logging and timing wrapper.
    ''' </summary>
    Private Sub tsbViewDX_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            Open()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub tsbPrintDX_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrintDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try

        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub tsbEditDX_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            Edit()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions from BatchJE are logged as faults and rethrown to the caller.
    ''' </summary>
    Private Sub tsbBatchJEDX_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbBatchJEDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            BatchJE()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' CloseForm runs inside the wrapper, so entry and elapsed time are logged for the close
    ''' command as for the other menu items.
    ''' </summary>
    Private Sub popMainClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popMainClose.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            CloseForm()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub popEditCentral_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditCentral.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            CentralDisbursingSettings()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub popEditVendorClient_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditVendorClient.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            VendorClientAccountNumbers()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub popViewPriorTransfer_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popViewPriorTransfer.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", New Object() {sender, e}, False)
        Dim sw1 = Stopwatch.StartNew

        Try
            PriorTransferReports()
        Catch ___ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ___ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw1.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub
#End Region

End Class
