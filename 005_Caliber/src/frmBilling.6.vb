' Posts the billing grid as accounts receivable. Each grid row becomes an ARTransaction under one
' new batch, rows blocked by owner holds are set aside in mARNotPostedDRS, and the rest are sorted
' and posted in groups through TransactionProcess. After each group posts, the IDs of its
' negative-amount transactions are kept for optional automatic payment application, and flagged AR
' groups get DepositItem records in an open deposit. GetPostingCode fills a list of PostingCode
' objects lazily from the preloaded PC table, so a repeated ID is served from memory. Both methods
' time themselves and log entry, faults and elapsed time.
Imports Caliber.BelteLin
Imports Caliber.Common_Objects
Imports Caliber.CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class frmBilling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the transactions, posts them group by group, records deposit items, and then
    ''' optionally auto-applies payments; a posting failure stops the run with a message.
    ''' </summary>
    Private Sub PostEntriesGroupedThreaded()

        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Entry", True)

        Try


            Dim strMsg As String = ""
            ' Reset on every call, so it holds only the rows this run leaves unposted.
            mARNotPostedDRS = New ArrayList

            Dim gotBatchID As Boolean
            Dim BatchID As Integer
            Dim ARTransactions As New ArrayList
            ' One batch ID is fetched before any row is read, and every transaction built below
            ' shares it.
            gotBatchID = BelteLin.Globals.GetNextBatchID(5, "Billing", Now, "", DT, BatchID, strMsg)
            If gotBatchID = False Then
                MsgBox(strMsg, MsgBoxStyle.Information, gBrandName)
                ' Nothing is posted, so every row is kept for the grid to show again.
                For z As Integer = 0 To gvmain.RowCount - 1
                    If gvmain.GetDataRow(z) IsNot Nothing Then mARNotPostedDRS.Add(gvmain.GetDataRow(z))
                Next
                Exit Sub
            End If

            'Loop through every DR in the data grid.  If it is valid add it to a transaction...
            For z As Integer = 0 To gvmain.RowCount - 1
                Dim dr As DataRow = gvmain.GetDataRow(z)
                If Not dr Is Nothing Then
                    Dim newClientID As Integer = iNull(dr("Client Name"))
                    ' Rows without a positive client ID are dropped without a trace: they are
                    ' neither posted nor added to mARNotPostedDRS.
                    If newClientID > 0 Then

                        Dim newAR As New ARTransaction
                        ' ARBasis comes from the first Clients row that matches the client ID.
                        newAR.ARBasis = mDSClients.Tables("Clients").Select("ClientID = " & iNull(newClientID, 1))(0)("ARBasis")
                        newAR.BatchID = BatchID
                        newAR.ClientID = newClientID
                        newAR.PostingCodeID = iNull(dr("Posting Code"))
                        newAR.TAcctID = iNull(dr("Transaction Account"))
                        newAR.UnitAccountID = iNull(dr("Account #"))
                        newAR.Description = sNull(dr("Description"))
                        newAR.PaymentType = -1
                        newAR.PostingDate = dNull(dr("Posting Date"))
                        newAR.RefNumber = sNull(dr("Ref #"))
                        newAR.Source = TransactionSources.Billing
                        newAR.SplitLinkID = 0
                        newAR.PostingCode = GetPostingCodeFromID(newAR.PostingCodeID)
                        ' AR-type posting codes flip the grid sign, so an entered 150 is stored as
                        ' -150, while other types keep the amount as entered; these negative
                        ' amounts are what later marks prepayment IDs.
                        newAR.Amount = IIf(newAR.PostingCode.Type = PostingCodeTypes.AccountsReceivable, -decNull(dr("Amount")), decNull(dr("Amount")))
                        If newAR.Description = "" Then
                            ' A blank grid description falls back to the posting code's line-item
                            ' description, or to the code itself when that is blank too.
                            newAR.Description = IIf(newAR.PostingCode.LineItemDescription = "", newAR.PostingCode.PostingCode, newAR.PostingCode.LineItemDescription)
                        End If

                        ' The unit account's group selects which cost center the posting code maps
                        ' to.
                        Dim newGroupId As Integer = gCore.UnitAccounts.GetGroupIDByUnitAccountID(newAR.UnitAccountID)
                        newAR.CostCenterID = newAR.PostingCode.CostCenterIDByGroup(newGroupId)  'Initally, cost center ID is based on the posting code.

                        Dim newCostCenterID As Integer = 0
                        newCostCenterID = iNull(dr("Cost Center")) 'Now, if a different cost center ID was selected in the spreadsheet entry form, use that instead...
                        If newCostCenterID > 0 Then newAR.CostCenterID = newCostCenterID

                        newAR.AppliedPayments.Clear()

                        Dim onHold As Boolean = False
                        Dim onAccountingHold As Boolean = False
                        ' If several owner rows match, the last one's name and hold flags win;
                        ' with none, both holds stay False and the display name is left unset.
                        For Each ownerdr As DataRow In mDSClients.Tables("Owners").Select("UnitAccountID = " & iNull(newAR.UnitAccountID, 1))
                            newAR.PrimaryOwnerDisplayName = ownerdr("PrimaryOwnerDisplayName")
                            onHold = bNull(ownerdr("Hold"))
                            onAccountingHold = bNull(ownerdr("AccountingHold"))
                        Next

                        ' Any error while reading the flag is swallowed, leaving AddToDepositSlip
                        ' at its default.
                        Try
                            ' if this is the spreadsheet for an installer, any rows that came out of the spreadsheet will have this column in them...
                            If dr.Table.Columns.Contains("Add to Deposit Slip") Then
                                newAR.AddToDepositSlip = bNull(dr("Add to Deposit Slip"))
                            End If
                        Catch ex As Exception
                        End Try

                        Dim doTrans As Boolean = True

                        ' AR-type rows for owners on Hold are skipped unless
                        ' mPostPaymentsForDoNotAcceptAccounts is set; an accounting hold blocks
                        ' rows of any posting code type unless
                        ' mPostPaymentsForAccountingHoldAccounts is set.
                        If newAR.PostingCode.Type = PostingCodeTypes.AccountsReceivable And onHold And Not mPostPaymentsForDoNotAcceptAccounts Then doTrans = False
                        If onAccountingHold And Not mPostPaymentsForAccountingHoldAccounts Then doTrans = False

                        If doTrans Then
                            ARTransactions.Add(newAR)
                        Else
                            ' Blocked rows are handed back through mARNotPostedDRS instead of
                            ' being posted.
                            mARNotPostedDRS.Add(dr)
                        End If

                    End If
                End If
            Next

            ' The grouping loop below merges only adjacent transactions, so this ordering decides
            ' how many TransactionProcess groups are posted.
            ARTransactions.Sort(New ClientPCSorter())

            Dim tp As TransactionProcess = Nothing
            ' These sentinels never equal a real transaction's key because client IDs are always
            ' positive here, so the first transaction always opens a group.
            Dim passedPC As Integer = 0 'PostingCodeID of last transaction received in processing...
            Dim passedClient As Integer = 0     'ClientID of last transaction received in processing...
            Dim passedCostCenter As Integer = 0     'CostCenterID of last transaction received in processing...
            Dim postingDate As New Date(2000, 1, 1)
            Dim addToDepositSlip As Boolean = False

            Dim appliedPaymentHolder As New ArrayList
            For Each ar As ARTransaction In ARTransactions
                ' The group key is client, posting code, posting date, cost center and
                ' deposit-slip flag; a change in any of them posts the current group before a new
                ' one starts.
                If ar.ClientID <> passedClient Or ar.PostingCode.ID <> passedPC Or ar.PostingDate <> postingDate Or ar.CostCenterID <> passedCostCenter Or ar.AddToDepositSlip <> addToDepositSlip Then
                    If Not tp Is Nothing Then
                        ' Posts the whole group as one transaction process; IDs and TokenID used
                        ' below are read from it only after this succeeds.
                        If tp.PostAR(DT, 0, strMsg, False) Then
                            ' 2014-04-29 post prepayments as negative AR
                            Dim appliedPayments As New ArrayList
                            ' Client is part of the group key, so every transaction here has the
                            ' same client and the last assignment is enough.
                            Dim clientId As Integer = 0
                            For Each postedTransaction As ARTransaction In tp.ARTransactions
                                If postedTransaction.Amount < 0 Then
                                    appliedPayments.Add(postedTransaction.ID)
                                End If
                                clientId = postedTransaction.ClientID
                            Next
                            ' A holder is added even when no amount was negative; auto-application
                            ' later skips holders with an empty ID list.
                            If clientId > 0 Then
                                Dim holder As New AppliedPaymentsHolder
                                holder.ClientID = clientId
                                holder.PaymentIDs = appliedPayments
                                appliedPaymentHolder.Add(holder)
                            End If
                            ' 2014-04-29 /end

                            ' 2013-08-05 Deposit Register
                            Dim amount As Decimal = 0

                            ' The net of the posted amounts decides below whether there is
                            ' anything to deposit.
                            For Each postedAR As ARTransaction In tp.PostedTransactions
                                amount += postedAR.Amount
                            Next

                            ' A deposit item is made only when deposit slips are in use, the code
                            ' is AR type, the net amount is nonzero and the group was flagged.
                            If gDepositSettings.UseDepositSlips And tp.PostingCode.Type = PostingCodeTypes.AccountsReceivable And decNull(Math.Abs(amount)) > 0 And tp.AddToDepositSlip Then
                                Dim depositId As Integer = 0
                                ' this is positive AR and add to deposit slip set, so we will add a deposit item
                                Dim strSQL As String = "EXEC GetOpenDepositID " & iNull(clientId, 1) & ", " & iNull(tp.PostingCode.DebitGLAcctID, 1) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", " & bNull(gDepositSettings.AllowMultiple, 1)
                                ' The procedure receives client, debit GL account, user reference
                                ' and the allow-multiple flag, and its scalar result becomes
                                ' depositId.
                                If DT.SelectScalarInteger(strSQL, depositId, strMsg) Then
                                    ' In groups posted inside the loop, only a deposit ID returned
                                    ' by the procedure is used; no selection dialog is shown here.
                                    If depositId > 0 Then
                                        ' there is a single deposit open for the GL account for now we will post it there, 
                                        ' if the deposit grouping settings change we will need to change this
                                        For Each transaction As ARTransaction In tp.ARTransactions
                                            If transaction.AddToDepositSlip Then
                                                Dim dItem As New DepositItem
                                                ' AR amounts were stored negative, so the absolute
                                                ' value gives the deposit amount.
                                                dItem.Amount = Math.Abs(transaction.Amount)
                                                dItem.CheckNumber = sNull(transaction.RefNumber)
                                                dItem.DepositID = depositId
                                                ' Every item in the group points at the same posted
                                                ' GL transaction through the process token.
                                                dItem.GLTransactionID = tp.TokenID
                                                dItem.Payer = transaction.PrimaryOwnerDisplayName
                                                ' A failed save is reported, and the loop continues
                                                ' with the remaining items.
                                                If Not dItem.Save(strMsg) Then
                                                    MsgBox(strMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                            ' 2013-08-05 end
                        Else
                            MsgBox(strMsg, MsgBoxStyle.Exclamation, gBrandName)
                            ' Groups posted earlier stay posted, later transactions are not posted
                            ' or listed as not posted, and auto-application is skipped; the
                            ' Finally block still logs timing.
                            Exit Sub
                        End If
                    End If
                    ' The new group takes its cost center, description, date, posting code and
                    ' deposit flag from the first transaction that opens it.
                    tp = New TransactionProcess(ar.CostCenterID)
                    tp.Description = ar.Description
                    tp.PostingDate = ar.PostingDate
                    tp.PostingCode = ar.PostingCode
                    tp.AddToDepositSlip = ar.AddToDepositSlip
                    tp.Source = CaliberData.GeneralLedgerEntry.GLSources.None
                    passedClient = ar.ClientID
                    passedPC = ar.PostingCodeID
                    postingDate = ar.PostingDate
                    passedCostCenter = ar.CostCenterID
                    addToDepositSlip = ar.AddToDepositSlip
                End If
                ' tp is never Nothing here because the first iteration always opens a group.
                tp.ARTransactions.Add(ar)
            Next

            ' The loop posts a group only when the next one starts, so the last group is posted
            ' here.
            If Not tp Is Nothing Then
                If tp.PostAR(DT, 0, strMsg, False) Then
                    ' 2014-04-29 post prepayments as negative AR
                    Dim appliedPayments As New ArrayList
                    Dim clientId As Integer = 0
                    For Each postedTransaction As ARTransaction In tp.ARTransactions
                        If postedTransaction.Amount < 0 Then
                            appliedPayments.Add(postedTransaction.ID)
                        End If
                        clientId = postedTransaction.ClientID
                    Next
                    If clientId > 0 Then
                        Dim holder As New AppliedPaymentsHolder
                        holder.ClientID = clientId
                        holder.PaymentIDs = appliedPayments
                        appliedPaymentHolder.Add(holder)
                    End If
                    ' 2014-04-29 /end

                    ' 2013-08-05 Deposit Register
                    Dim amount As Decimal = 0

                    For Each postedAR As ARTransaction In tp.PostedTransactions
                        amount += postedAR.Amount
                    Next

                    If gDepositSettings.UseDepositSlips And tp.PostingCode.Type = PostingCodeTypes.AccountsReceivable And decNull(Math.Abs(amount)) > 0 And tp.AddToDepositSlip Then
                        Dim depositId As Integer = 0
                        ' this is positive AR and add to deposit slip set, so we will add a deposit item
                        Dim strSQL As String = "EXEC GetOpenDepositID " & iNull(clientId, 1) & ", " & iNull(tp.PostingCode.DebitGLAcctID, 1) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", " & bNull(gDepositSettings.AllowMultiple, 1)
                        If DT.SelectScalarInteger(strSQL, depositId, strMsg) Then
                            ' For the last group the user picks a deposit when none is open or
                            ' when several are allowed.
                            If depositId = 0 Or gDepositSettings.AllowMultiple Then
                                Dim frmDep As New frmSelectOpenDepositRegister(clientId, tp.PostingCode.DebitGLAcctID, 0)
                                ' If the dialog is cancelled, depositId keeps the value the
                                ' procedure returned.
                                If frmDep.ShowDialog = DialogResult.OK Then
                                    depositId = frmDep.DepositID
                                End If
                            End If
                            If depositId > 0 Then
                                ' there is a single deposit open for the GL account for now we will post it there, 
                                ' if the deposit grouping settings change we will need to change this
                                For Each transaction As ARTransaction In tp.ARTransactions
                                    If transaction.AddToDepositSlip Then
                                        Dim dItem As New DepositItem
                                        dItem.Amount = Math.Abs(transaction.Amount)
                                        dItem.CheckNumber = sNull(transaction.RefNumber)
                                        dItem.DepositID = depositId
                                        dItem.GLTransactionID = tp.TokenID
                                        dItem.Payer = transaction.PrimaryOwnerDisplayName
                                        If Not dItem.Save(strMsg) Then
                                            MsgBox(strMsg, MsgBoxStyle.Exclamation, gBrandName)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                    ' 2013-08-05 end
                Else
                    MsgBox(strMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If

            ' Auto-application runs only after every group has posted, one call per client holder
            ' that has prepayment IDs.
            If Me.mRunAutoApplication Then
                Dim pmtsApplied As Integer = 0
                For Each holder As AppliedPaymentsHolder In appliedPaymentHolder
                    If holder.PaymentIDs.Count > 0 Then
                        Dim aa As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                        ' Each call uses that client's last end-of-day closing date and its
                        ' run-through-today setting; pmtsApplied and strMsg are passed to every
                        ' call.
                        aa.RunAutoApplicationOfPaymentsByPaymentID(
                            holder.ClientID,
                            holder.PaymentIDs,
                            SharedObjects.Globals.CCSettings.GetLastClosingDate(holder.ClientID, ClosingTypes.EndOfDay),
                            pmtsApplied,
                            Nothing,
                            DT,
                            SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(holder.ClientID),
                            strMsg)
                    End If
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' The fault is logged and then rethrown, so callers still see the exception.
            Throw
        Finally
            methodTimer.Stop()
            ' Runs on normal exit, on early Exit Sub and on rethrow, so every call logs its
            ' elapsed time.
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Get a posting code from a pre-loaded tables. Used within SQL calls or in transaction processes.
    ''' </summary>
    ''' <param name="PostingCodeID">Associated PostingCodeID (lookup field)</param>
    ''' <returns>PostingCode object</returns>
    Private Function GetPostingCode(ByVal PostingCodeID As Integer) As PostingCode

        Dim concat As String
        Dim dr As DataRow
        Dim pc As PostingCode
        Dim results() As DataRow

        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Entry", New Object() {PostingCodeID}, False)

        Try
            ' The cache is created on first use and kept between calls for the life of the form.
            If mARPostingCodes Is Nothing Then
                mARPostingCodes = New Generic.List(Of PostingCode)
            End If

            pc = Nothing


            ' A linear search is enough for a short list of codes used in one billing run.
            For Each cachedCode As PostingCode In mARPostingCodes
                If cachedCode.ID = PostingCodeID Then
                    pc = cachedCode
                    Exit For
                End If
            Next

            ' tuning 2015-05-28 make a list of already loader posting codes so we do not reach to the database repeatedly for the same posting code.
            If pc Is Nothing Then
                'Changed to use pre-loaded table retrieved from a SQL procedure call.
                concat = "PostingCodeID = " & iNull(PostingCodeID, 1)
                ' On a miss, rows are selected from the preloaded PC table instead of the
                ' database.
                results = mDSClients.Tables("PC").Select(concat)
                ' Each matching row is cached; with duplicate rows the last one built is returned.
                For Each dr In results
                    pc = New PostingCode(dr)
                    mARPostingCodes.Add(pc)
                Next
            End If

            ' Returns Nothing when the ID is not in the PC table, and because nothing is cached in
            ' that case, later calls for the same ID search the table again.
            Return pc
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Function

End Class
