' Posts groups of AR transactions as one transaction process, retrying a group when its failure
' message reads as a batch deadlock. After a group posts, it saves the matching bill run, queues
' the group's payment IDs for later application, and adds deposit slip items for qualifying debit
' postings. It also builds a readable label for a group and checks that a grid row holds the
' fields needed for billing. Each method uses the same timing logger: it logs entry, logs and
' rethrows any exception, and logs elapsed time in Finally.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.Reports.Standard
Imports ControlsLib.Grids.Column_Typing
Imports ControlsLib.Win32
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports EO.Pdf

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the posted process, or Nothing after a non-deadlock failure or a third failed pass,
    ''' with erMsg holding the last pass's message. Header fields come from the first transaction
    ''' only, so groupArts must be non-empty and share those values.
    ''' </summary>
    Private Function PostGroupWithRetry(groupArts As List(Of ARTransaction), ByRef erMsg As String) As TransactionProcess
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {groupArts, erMsg}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim firstArt = groupArts(0)
            For pass = 1 To 3
                ' A new process is built on each pass, so nothing added during a failed attempt is
                ' reused.
                Dim tp As New TransactionProcess(firstArt.CostCenterID)
                tp.Description = firstArt.Description
                tp.PostingDate = firstArt.PostingDate
                tp.PostingCode = firstArt.PostingCode
                tp.AddToDepositSlip = firstArt.AddToDepositSlip
                tp.Source = GeneralLedgerEntry.GLSources.ARSystem
                For Each art As ARTransaction In groupArts
                    tp.ARTransactions.Add(art)
                Next

                ' Cleared before each post, so the deadlock test below sees only this pass's
                ' message.
                erMsg = ""
                If tp.PostARQuick(Globals.DT, 0, New ArrayList(), erMsg) Then
                    Return tp
                End If

                ' A deadlock on pass 3 still gives up, so there are at most three posting
                ' attempts.
                If pass = 3 OrElse Not IsRetryableBatchDeadlock(erMsg) Then
                    Return Nothing
                End If

                ' The backoff grows with the pass: 250 ms after pass 1 and 500 ms after pass 2,
                ' 750 ms at most in all.
                Threading.Thread.Sleep(250 * pass)
            Next

            ' Not reached in practice, because pass 3 always returns above.
            Return Nothing
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    ''' <summary>
    ''' True only for a non-empty message that starts with "Batch Failed to Post:" and contains
    ''' "deadlock", ignoring case. For example "batch failed to post: Deadlock victim" gives True,
    ''' but "Deadlock detected" gives False because the prefix is missing.
    ''' </summary>
    Private Function IsRetryableBatchDeadlock(message As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {message}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Return Not String.IsNullOrEmpty(message) AndAlso
                   message.StartsWith("Batch Failed to Post:", StringComparison.OrdinalIgnoreCase) AndAlso
                   message.IndexOf("deadlock", StringComparison.OrdinalIgnoreCase) >= 0
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    ''' <summary>
    ''' Builds a label such as "Client - Desc (date, 3 transactions)" from the first transaction and
    ''' the count. An empty list throws on index 0.
    ''' </summary>
    Private Function DescribePostingGroup(groupArts As List(Of ARTransaction)) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {groupArts}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim firstArt = groupArts(0)
            Return String.Format("{0} - {1} ({2}, {3} transactions)",
                                 SharedObjects.Globals.GetClientNameFromID(firstArt.ClientID),
                                 firstArt.Description,
                                 firstArt.PostingDate.ToShortDateString(),
                                 groupArts.Count)
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    Private Sub FinalizePostedGroupEnhanced(tp As TransactionProcess, BatchID As Integer, nextGroupFirstArt As ARTransaction,
            dictBillRuns As Generic.Dictionary(Of Integer, BillRun),
            arAppliedPaymentHolders As ArrayList)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {tp, BatchID, nextGroupFirstArt, dictBillRuns, arAppliedPaymentHolders}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' With no next-group transaction, the call runs in preview mode. Bill runs are then
            ' matched from this group's own transactions, and the current client field is updated.
            Dim preview As Boolean = (nextGroupFirstArt Is Nothing)
            Dim strSQL As String = ""
            Dim erMsg As String = ""

            Dim aryPayments As New ArrayList
            Dim LastClientID As Integer = 0

            Dim lastBillRunHandled As BillRun = Nothing

            ' Negative amounts are gathered as payment IDs. LastClientID ends as the last
            ' transaction's client, and all of this group's payments are filed under that client.
            For Each tempART As ARTransaction In tp.ARTransactions
                If tempART.Amount < 0 Then
                    aryPayments.Add(tempART.ID)
                End If
                LastClientID = tempART.ClientID
                If preview Then mCurClientID = tempART.ClientID

                ' Outside preview, the bill run lookup uses the next group's first transaction on
                ' every iteration, not the posted one.
                Dim CurArt As ARTransaction = If(preview, tempART, nextGroupFirstArt)
                ' Only the first bill run found is handled. Removing it from the dictionary keeps
                ' later groups from saving it again.
                If CurArt.BoundTransactions.Count > 0 And lastBillRunHandled Is Nothing Then
                    ' The first bound transaction entry is treated as the bill run ID key.
                    Dim brID As Integer = CType(CurArt.BoundTransactions(0), Integer)
                    Dim tmpBillRun As BillRun = Nothing
                    If dictBillRuns.TryGetValue(brID, tmpBillRun) Then
                        lastBillRunHandled = tmpBillRun
                        dictBillRuns.Remove(brID)
                    End If
                End If
            Next

            If lastBillRunHandled IsNot Nothing Then
                ' Passes the bill run, client, batch, today's date, the posting date cut to
                ' midnight, and the current user to SaveBillingRun.
                strSQL = "EXEC SaveBillingRun " & AlmeVo.xNullFunctions.iNull(lastBillRunHandled.BRID, 1, True) & ", " &
                               AlmeVo.xNullFunctions.iNull(lastBillRunHandled.ClientId, 1, True) & ", " &
                               AlmeVo.xNullFunctions.iNull(BatchID, 1, True) & ", " &
                               AlmeVo.xNullFunctions.dNull(Today, 1, True) & ", " &
                               AlmeVo.xNullFunctions.dNull(New Date(lastBillRunHandled.PostingDate.Year, lastBillRunHandled.PostingDate.Month, lastBillRunHandled.PostingDate.Day, 0, 0, 0), 1, True) & ", " &
                               AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

                Globals.DT.ExecuteSQL(strSQL, erMsg, Nothing)
            End If

            ' A holder is queued only when a client was seen. A group of zero-client transactions
            ' adds nothing.
            If LastClientID > 0 Then
                Dim holder As New AppliedPaymentsHolder()
                holder.ClientID = LastClientID
                holder.PaymentIDs = aryPayments
                arAppliedPaymentHolders.Add(holder)
            End If

            ' The total comes from the posted transactions, not from the submitted ones.
            Dim TotalForGroup As Decimal = 0.0
            For Each tempART As ARTransaction In tp.PostedTransactions
                TotalForGroup += tempART.Amount
            Next

            ' All four conditions must hold: deposit slips are on, the posting code is a debit,
            ' the absolute total is above zero, and the group is flagged for deposit. Because of
            ' And, every operand is evaluated.
            If Globals.gDepositSettings.UseDepositSlips And tp.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Debit And AlmeVo.xNullFunctions.decNull(Math.Abs(TotalForGroup), 0, True, Nothing) > 0 And tp.AddToDepositSlip Then

                Dim DepositID As Integer = 0
                ' Preview looks up an open deposit with GetOpenDepositID, while automated runs use
                ' GetOpenDepositAutomated. Both take the client, the debit GL account, the user
                ' and the allow-multiple setting.
                strSQL = "EXEC " & If(preview, "GetOpenDepositID ", "GetOpenDepositAutomated ") &
                     AlmeVo.xNullFunctions.iNull(LastClientID, 1, True) & ", " &
                     AlmeVo.xNullFunctions.iNull(tp.PostingCode.DebitGLAcctID, 1, True) & ", " &
                     AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " &
                     AlmeVo.xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1, True)
                ' Items are written only when the lookup succeeds and returns a positive deposit
                ' ID.
                If Globals.DT.SelectScalarInteger(strSQL, DepositID, erMsg) AndAlso DepositID > 0 Then

                    For Each tempART As ARTransaction In tp.ARTransactions
                        ' Each transaction's own flag is checked too, so the group flag alone does
                        ' not put every transaction on the slip.
                        If Not tempART.AddToDepositSlip Then Continue For
                        Dim NewDepItm As New DepositItem
                        With NewDepItm

                            ' Stored as an absolute value, so a payment of -125.00 becomes a
                            ' deposit of 125.00.
                            .Amount = System.Math.Abs(tempART.Amount)
                            .CheckNumber = AlmeVo.xNullFunctions.sNull(tempART.RefNumber, 0, True)
                            .DepositID = DepositID
                            ' Links the deposit item to the posted process through its token ID.
                            .GLTransactionID = tp.TokenID
                            .Payer = tempART.PrimaryOwnerDisplayName

                        End With

                        NewDepItm.Save(erMsg)
                    Next
                End If

            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a row that lacks both client name and code, or has no account, owner and address, or
    ''' is missing any one of posting code, transaction account, amount or posting date. For
    ''' example, a row with a client code and account but a blank amount fails the third check.
    ''' </summary>
    Private Function IsValidRow(dgr As DataGridViewRow) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {dgr}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If GetDGCellValue_THREADSAFE(dgMain, dgr, colClientName.Index) = "" And
               GetDGCellValue_THREADSAFE(dgMain, dgr, colClientCode.Index) = "" Then
                Return False
            ElseIf GetDGCellValue_THREADSAFE(dgMain, dgr, colAccount.Index) = "" And
                    GetDGCellValue_THREADSAFE(dgMain, dgr, colOwner.Index) = "" And
                    GetDGCellValue_THREADSAFE(dgMain, dgr, colAddress.Index) = "" Then
                Return False
            ElseIf GetDGCellValue_THREADSAFE(dgMain, dgr, colPostingCode.Index) = "" Or
                 GetDGCellValue_THREADSAFE(dgMain, dgr, colTransAccount.Index) = "" Or
                 GetDGCellValue_THREADSAFE(dgMain, dgr, colAmount.Index) = "" Or
                 GetDGCellValue_THREADSAFE(dgMain, dgr, colPostingDate.Index) = "" Then
                Return False
            End If
            Return True
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

End Class
