' Handles two context-menu actions on the transaction account ledger: reversing the selected AR
' transaction and starting a refund. The reversal handler first checks the selected entry: it
' refuses refunds and partially reversed items, and it refuses payments that are applied to a
' refund. It then gets a reversal date and reason from a dialog, applies the posting-day limit and
' closed-period checks, calls ReverseEntry and reloads the ledger. Afterwards it can reverse an
' iColligo posting, send a response alert and auto-close delinquency processes that now have a
' zero balance. Both handlers log entry, any fault (which is rethrown) and elapsed time.
Imports System.Reflection
Imports Caliber.Alerts
Imports Telmevia.AP.BLL
Imports Common_Objects
Imports Serilog.Events
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.Enums

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    ''' <summary>
    ''' Acts only on the first selected grid row and does nothing when no row is selected. The
    ''' selected row handle is used directly as an index into ARTCollection, so grid row order must
    ''' match the collection order.
    ''' </summary>
    Private Sub ReverseEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReverseEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ' The timing is logged in the Finally block, so it is recorded even when a validation step
        ' exits early.
        Dim sw = Stopwatch.StartNew()

        Try
            Dim strSQL As String = ""
            If Me.gvmain.SelectedRowsCount > 0 Then
                Dim aRT As ARTransaction
                aRT = CType(Me.ARTCollection.Item(Me.gvmain.GetSelectedRows()(0)), ARTransaction)
                Dim cError As String = ""
                ' Updates the entry's ARBasis to the client's current setting so that ReverseEntry
                ' works with that basis and not a stale one.
                If aRT.ARBasis <> SharedObjects.Globals.GetClientARBasis(aRT.ClientID) Then
                    aRT.ARBasis = SharedObjects.Globals.GetClientARBasis(aRT.ClientID)
                End If

                If aRT.Refund Then
                    MsgBox("You cannot reverse a refund from this area, you must void the invoice from AP and it will reverse this entry.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                If aRT.PartiallyReversed Then
                    MsgBox("You cannot reverse an item that has been partially reversed, please clear the partial reversal/reversals first.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                ' Negative amounts are checked against refund applications. The stored procedure
                ' returns the payment IDs on refunds for this unit account, and the reversal is
                ' blocked if this entry's ID is among them.
                If aRT.Amount < 0 Then
                    Dim f As New ArrayList
                    f.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, Me.mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input))
                    Dim ds As New DataSet
                    If Not DT.ExecuteSPFill("[GetARTransactionPaymentIDSOnRefund]", CType(f.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "AppPayments", ds, cError) Then
                        MsgBox(cError, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    If ds.Tables("AppPayments").Select("ARTransactionID = " & xNullFunctions.iNull(aRT.ID, 1, True)).Length > 0 Then
                        MsgBox("You cannot reverse this payment, it is applied to a refund.  In order to reverse this entry you must first void the refund invoice from AP and it will reverse the refund entry.  You can then reverse this payment.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If
                End If

                ' The dialog is seeded with the original posting date, client, amount and
                ' description so the user sees what is being reversed.
                Dim sd As New SharedObjects.frmSelDateAndReasonValidated(True, aRT.PostingDate, aRT.ClientID, aRT.Amount, aRT.Description, aRT.PostingDate)

                If sd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' A PostingLimitDays value of zero or less turns off all three range checks
                    ' below.
                    If gMgmtCO.PostingLimitDays > 0 Then
                        ' Removes the time of day so the day counts compare whole days.
                        Dim SelectedDate As Date = New Date(sd.SelectedDate.Year, sd.SelectedDate.Month, sd.SelectedDate.Day)
                        Dim DaysAfterToday As Long = DateDiff((DateInterval.Day), Date.Today, SelectedDate)
                        Dim DaysBeforeToday As Long = DateDiff((DateInterval.Day), SelectedDate, Date.Today)
                        ' Example with a limit of 30: an entry posted 40 days ago and reversed
                        ' today gives DaysAfterToday 0 and DaySpan 40, so the second warning is
                        ' shown.
                        Dim DaySpan As Long = DateDiff((DateInterval.Day), aRT.PostingDate, SelectedDate)

                        ' The limits apply only when the user chose a date different from the
                        ' original posting date.
                        If SelectedDate <> aRT.PostingDate Then

                            Dim ContinueProcess As Boolean = False
                            Dim OverrideMsg As String = ""

                            ' Only the first condition that matches sets the message, checked in
                            ' this order: too far after today, too far from the original date, too
                            ' far before today.
                            If DaysAfterToday > gMgmtCO.PostingLimitDays Then
                                ContinueProcess = True
                                OverrideMsg = "You are attempting to post GL entries to a date that is beyond the specified limit of " & gMgmtCO.PostingLimitDays.ToString &
                                    " days from today. Do you wish to continue posting these entries with a posting date of " & SelectedDate.ToShortDateString & "?"
                            ElseIf DaySpan > gMgmtCO.PostingLimitDays Then
                                ContinueProcess = True
                                OverrideMsg = "You are attempting to post GL entries to a date that is beyond the specified limit of " & gMgmtCO.PostingLimitDays.ToString &
                                    " days from " & aRT.PostingDate.ToShortDateString & ". Do you wish To Continue posting these entries With a posting Date Of " & SelectedDate.ToShortDateString & "?"
                            ElseIf Math.Abs(DaysBeforeToday) > gMgmtCO.PostingLimitDays Then
                                ContinueProcess = True
                                OverrideMsg = "You are attempting to post GL entries to a date that is beyond the specified limit of " & gMgmtCO.PostingLimitDays.ToString &
                                    " days before today. Do you wish to continue posting these entries with a posting date of " & SelectedDate.ToShortDateString & "?"
                            End If

                            If ContinueProcess Then
                                ' Yes lets the reversal continue; any other answer cancels the
                                ' whole reversal.
                                If System.Windows.Forms.MessageBox.Show(OverrideMsg, "Posting Day Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    'Do nothing.
                                Else
                                    MsgBox("Reversal cancelled by user.", MsgBoxStyle.Information, gBrandName)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    Dim cReason As String = ""
                    cReason = sd.ReversalReason

                    ' Compares against midnight of the original posting day, so a reversal on that
                    ' same day is allowed whatever its time. This check runs after the limit
                    ' prompt.
                    If sd.SelectedDate < New Date(aRT.PostingDate.Year, aRT.PostingDate.Month, aRT.PostingDate.Day, 0, 0, 0) Then
                        MsgBox("You cannot Select a reversal Date prior To the original posting Date.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If
                    ' When the client's GL period is closed for the chosen date,
                    ' ClosedPeriodMsgBox decides; a False result cancels. Open periods skip the
                    ' prompt entirely.
                    If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(aRT.ClientID, ClosingTypes.GL, sd.SelectedDate) AndAlso Not SharedObjects.Globals.ClosedPeriodMsgBox(CType(Me, Control), SharedObjects.Globals.gUsr, False) Then
                        MsgBox("Transaction was canceled.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If

                    Dim CreditInterest As Boolean = False
                    ' The user is asked about crediting interest only when interest was charged on
                    ' this entry; otherwise no interest is credited.
                    If aRT.InterestHasBeenApplied Then
                        If MsgBox("Interest fees have been charged To this Transaction, Do you wish To credit those fees?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, gBrandName) = MsgBoxResult.Yes Then
                            CreditInterest = True
                        End If
                    End If

                    ' ShowReversal must be copied from the dialog before ReverseEntry runs so the
                    ' reversal uses the user's choice.
                    aRT.ShowReversal = sd.ShowReversal
                    If aRT.ReverseEntry(DT, sd.SelectedDate, CreditInterest, cReason, cError) Then
                        If Me.dgTAccts.Visible Then
                            ' When the T-account grid is visible, the reversed amount is
                            ' subtracted from column 2 of its selected row so the total stays in
                            ' step before the ledger reloads.
                            Me.dgTAccts.SetCellValue(Me.dgTAccts.SelectedRows(0), 2, xNullFunctions.decNull(Me.dgTAccts.GetCellValue(Me.dgTAccts.SelectedRows(0), 2), 0, True) - aRT.Amount)
                            ReloadThisTransactionAccount()
                        Else
                            ReloadThisTransactionAccount()
                        End If

                        ' Entries sourced from iColligo also need their posting reversed, keyed by
                        ' RefNumber. An error here is shown to the user but does not undo the
                        ' reversal already saved.
                        If aRT.Source = TransactionSources.iColligo Then
                            Dim strError As String = ""
                            strSQL = "EXEC iColligoReversePosting " & xNullFunctions.iNull(aRT.RefNumber, 0, True)
                            DT.ExecuteSQL(strSQL, strError, Nothing)
                            If Not String.IsNullOrEmpty(strError) Then
                                MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                            End If
                        End If

                        ' Only entries with pending accounting requests get a reversed response
                        ' alert.
                        If aRT.RequestCount > 0 Then
                            SendResponseAlert(aRT.ID, AccountingRequestTypes.reversed)
                        End If
                    Else
                        ' On failure the error is shown and the ledger is still reloaded, so the
                        ' screen reflects what was actually saved.
                        MsgBox(cError)
                        If Me.dgTAccts.Visible Then
                            ReloadThisTransactionAccount()
                        Else
                            ReloadThisTransactionAccount()
                        End If
                    End If
                End If
                ' Runs whenever a row was selected, even if the date dialog was cancelled or the
                ' reversal failed. Any exception here is swallowed.
                Try
                    'Auto close delinquency processes if appropriate.
                    Dim ds2 As New DataSet
                    strSQL = "EXEC [LoadDelinquencyOpenProcesses] " & xNullFunctions.iNull(Me.mCurUnitAccount.ClientID, 1, True) & "," & _
                            xNullFunctions.iNull(Me.mCurUnitAccount.ID, 1, True)
                    If Not DT.SelectFill(strSQL, "OpenDelinquencyProcesses", ds2, cError) Then
                        Exit Sub
                    End If

                    ' Only processes whose delinquent amount is exactly 0 and that are flagged
                    ' AutoClose are closed.
                    Dim Rows As DataRow() = ds2.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                    For Each row As DataRow In Rows
                        If xNullFunctions.bNull(row("AutoClose"), 0, True) Then
                            ' An action note is saved first and CloseDelinquency runs second. A
                            ' failure in either step leaves the handler at once, so any later rows
                            ' are left open.
                            Dim da As New Common_Objects.DelinquencyAction(CInt(xNullFunctions.iNull(row("DelinquencyID"), 0, True)), 0)
                            da.Action = "Auto close delinquency process. Balance Of $0.00"
                            da.ActionDate = Date.Today
                            If Not da.Save(cError, DT) Then
                                Exit Sub
                            End If

                            ' Passes the delinquency ID and the current user's RefID to
                            ' CloseDelinquency.
                            Dim param() As OleDb.OleDbParameter = New ArrayList(New OleDb.OleDbParameter() _
                               {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, da.DelinquencyID, "@DelinquencyID", ParameterDirection.Input), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input)}).ToArray(GetType(OleDb.OleDbParameter))

                            If Not DT.ExecuteSP("CloseDelinquency", CType(param, OleDb.OleDbParameter()), cError) Then
                                Exit Sub
                            End If
                        End If
                    Next
                Catch ex As Exception
                    'Do nothing...
                End Try
            End If
        Catch ex As Exception
            ' Records the fault with the method timer and rethrows so the caller still sees the
            ' exception.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a refund for the account. The refund logic itself lives in OldRefund or NewRefund.
    ''' </summary>
    Private Sub RefundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefundToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' DT.UseNewAPProcess decides which path runs; exactly one of OldRefund or NewRefund is
            ' called.
            If Not DT.UseNewAPProcess() Then
                OldRefund()
                Exit Sub
            End If

            NewRefund()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
