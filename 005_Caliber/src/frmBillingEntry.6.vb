' Turns the checked rows of the billing grid into AR transactions, posts them in groups, records
' billing runs, fills deposit slips and can auto-apply the new payments. It first gets a batch ID,
' which is stamped on every transaction. Tagged rows are copied from their attached billing or
' imported record. Untagged rows are built from the row's combo selections and the matching
' client's row settings. After sorting, each run of consecutive transactions that share client,
' posting code, posting date, cost center and deposit flag is posted as one TransactionProcess.
' The method reads the grid only through the _THREADSAFE helpers and leaves its last billing
' record and client in mCurBillingRecordID and mCurClientID.
Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions and Subs"

#Region "Thread Safe Commands"
    Private Sub PostEntriesGroupedThreaded()
        Dim strStatus As String = ""
        Dim myARTrans As ArrayList = New ArrayList
        Dim ID As Integer = 0
        Dim ComboIndex As Integer
        Dim RowsToProcess As New ArrayList
        Dim RowsToRemove As New ArrayList
        Dim ImportedClientCodes As New ArrayList
        Dim sql As String = ""
        Dim ErrCode As Integer = 5
        Dim processName As String = "Billing"
        Dim startDate As Date = Now
        Dim accessLevel As String = ""

        ' Fills ID with the next batch number, which is later written to every ARTransaction and
        ' passed to SaveBillingRun. On failure the returned status text is shown to the user.
        If BelteLin.Globals.GetNextBatchID(ErrCode, processName, startDate, accessLevel, DT, ID, strStatus) = False Then
            MsgBox(strStatus, MsgBoxStyle.Information, gBrandName)
        End If

        Dim addRow As Boolean
        Dim trans As BillingTransactionRecord
        Dim arTran As ARTransaction
        Dim rowSettings As ClientSpecificRowSettings
        Dim counter As Integer
        Dim cc As Common_Objects.ListItem
        Dim ex As Exception
        For Each row As DataGridViewRow In GetDGRows_THREADSAFE(dgMain)
            ' A row qualifies only when its column 0 checkbox is true and it is not the trailing
            ' new-row placeholder. For example, with RowCount 5 and AllowUserToAddRows on, only
            ' indexes 0 to 3 qualify.
            If GetDGCellByIndex_THREADSAFE(dgMain, row, 0).Value And GetDGRIndex_THREADSAFE(dgMain, row) < GetDG_THREADSAFE(dgMain).RowCount - IIf(GetDG_THREADSAFE(dgMain).AllowUserToAddRows, 1, 0) Then
                RowsToProcess.Add(row)
                ' Starts each row as postable; the payment and hold checks below can only turn it
                ' off.
                addRow = True
                ' Tagged rows take their values from the attached record rather than from the
                ' cells, apart from cost center, deposit flag and owner.
                If TypeOf GetDGRTag_THREADSAFE(dgMain, row) Is BillingTransactionRecord Or TypeOf GetDGRTag_THREADSAFE(dgMain, row) Is ImportedTransactionRecord Then
                    trans = GetDGRTag_THREADSAFE(dgMain, row)
                    ' A payment against an account marked DoNotAcceptPayment is skipped unless the
                    ' form setting allows such postings.
                    If trans.PostingCode.Type = Enums.PostingCodeTypes.Payment And trans.DoNotAcceptPayment Then
                        If mPostPaymentsForDoNotAcceptAccounts = False Then
                            addRow = False
                        End If
                    End If
                    ' Accounting hold blocks every posting code type, not only payments, unless
                    ' the form setting allows it.
                    If trans.AccountingHold Then
                        If mPostPaymentsForAccountingHoldAccounts = False Then
                            addRow = False
                        End If
                    End If
                    If addRow = True Then
                        ' Keeps each billing record ID once, even when several rows point at the
                        ' same record.
                        If RowsToRemove.Contains(trans.BillingRecordID) = False Then
                            RowsToRemove.Add(trans.BillingRecordID)
                        End If
                        ' For clients with forced cost centers, the combo selection overrides the
                        ' record's cost center. The selected item's position in the combo is used
                        ' as the index into rowSettings.CostCenters, so both lists must be in the
                        ' same order.
                        If CCSettings.ForceCostCenters(trans.ClientID) Then
                            rowSettings = Nothing
                            For Each c As ClientSpecificRowSettings In mARClientSettings
                                If c.ClientID = trans.ClientID Then
                                    rowSettings = c
                                    Exit For
                                End If
                            Next
                            counter = 0

                            counter = GetDGComboCellBYINDEX_THREADSAFE(dgMain, row, colCostCenter.Index).Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colCostCenter.Index).Value)

                            ' An index of -1 (nothing selected) or a client with no row settings
                            ' raises here and is swallowed, so the record keeps the cost center it
                            ' already had.
                            Try
                                cc = CType(rowSettings.CostCenters.Item(counter), Common_Objects.ListItem)
                                trans.CostCenter = cc.Text
                                trans.CostCenterID = CType(cc.Value, Integer)
                            Catch ex
                            End Try

                        End If
                        arTran = New ARTransaction
                        arTran.AddToDepositSlip = bNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colAddToDeposit.Index).Value)
                        arTran.ARBasis = trans.ARBasis
                        ' Payments are stored as negative amounts and other types as positive. A
                        ' payment of 150 becomes -150, and a charge of 150 stays 150.
                        arTran.Amount = CDec(IIf(trans.PostingCode.Type = Enums.PostingCodeTypes.Payment, -decNull(trans.Amount), decNull(trans.Amount)))
                        arTran.BatchID = ID
                        arTran.ClientID = trans.ClientID
                        arTran.PostingCodeID = trans.PostingCode.ID
                        arTran.PostingCode = trans.PostingCode
                        arTran.PostingCode.CostCenterName = trans.CostCenter
                        arTran.CostCenterID = trans.CostCenterID
                        arTran.Description = trans.Description
                        arTran.PaymentType = CType(trans.PaymentType, Enums.PaymentTypes)
                        arTran.PostingDate = trans.PostingDate.ToShortDateString
                        arTran.RefNumber = trans.RefNumber
                        arTran.Source = trans.Source
                        arTran.SplitLinkID = 0
                        arTran.TAcctID = trans.TAcctID
                        arTran.UnitAccountID = trans.UnitAccountID
                        arTran.AppliedPayments.Clear()
                        ' Links the transaction back to its billing record; the grouping pass
                        ' below reads the first bound ID to decide which billing run to save.
                        arTran.BoundTransactions.Add(trans.BillingRecordID)
                        arTran.PrimaryOwnerDisplayName = sNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colOwner.Index).Value)
                        myARTrans.Add(arTran)
                    Else
                        ' Rows rejected by the hold checks are unchecked, so the grid shows they
                        ' were not posted.
                        GetDGCellByIndex_THREADSAFE(dgMain, row, colCheck.Index).Value = False
                    End If
                Else
                    ' Rows without a record tag are built from their combo cells, and only when
                    ' IsValidRow accepts them.
                    If IsValidRow(row) Then
                        Dim myarTran As ARTransaction = New ARTransaction

                        Dim ClientNameColumnCBOCell As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, row, colClientName.Index)
                        Dim ClientCodeColumnCBOCell As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, row, colClientCode.Index)
                        Dim PostingCodeColumnCBOCell As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, row, colPostingCode.Index)
                        Dim TransAccountColCBOCell As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, row, colTransAccount.Index)

                        myarTran.AddToDepositSlip = bNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colAddToDeposit.Index).Value)

                        'Determine Index of Value selected in ComboBox
                        If colClientName.Visible = True Then
                            ' The client is found by position: the index of the selected value in
                            ' whichever client column is visible is used directly into arClients.
                            ' If neither column is visible, ComboIndex keeps whatever value it
                            ' held before.
                            ComboIndex = ClientNameColumnCBOCell.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colClientName.Index).Value)
                        ElseIf colClientCode.Visible = True Then
                            ComboIndex = ClientCodeColumnCBOCell.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colClientCode.Index).Value)
                        End If

                        'Get Client Object associated with Selected Index using Client Object Array
                        Dim objClient As Common_Objects.Client = CType(arClients.Item(ComboIndex), Common_Objects.Client)

                        ' rowSettings stays Nothing when no settings entry matches the client.
                        rowSettings = Nothing
                        For Each c As ClientSpecificRowSettings In mARClientSettings
                            If c.ClientID = objClient.ClientID Then
                                rowSettings = c
                                Exit For
                            End If
                        Next

                        ' Posting codes are also matched by position, so the combo items must
                        ' follow the order of rowSettings.PostingCodes.
                        ComboIndex = PostingCodeColumnCBOCell.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colPostingCode.Index).Value)

                        Dim objPostingCode As CaliberData.PostingCode = CType(rowSettings.PostingCodes.Item(ComboIndex), CaliberData.PostingCode)

                        ' The account index comes from the account cell when it has a value,
                        ' otherwise from the owner or address column that is visible. That index
                        ' is then applied to OBJAccounts, so the string, owner and address lists
                        ' must line up with it.
                        If GetDGCellByIndex_THREADSAFE(dgMain, row, colAccount.Index).Value IsNot Nothing Then
                            ComboIndex = rowSettings.STRAccounts.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colAccount.Index).Value)
                        ElseIf colAccount.Visible = True Then
                            ComboIndex = rowSettings.STRAccounts.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colAccount.Index).Value)
                        ElseIf colOwner.Visible = True Then
                            ComboIndex = rowSettings.OBJOwners.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colOwner.Index).Value)
                        ElseIf colAddress.Visible = True Then
                            ComboIndex = rowSettings.OBJAddresses.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colAddress.Index).Value)
                        End If
                        Dim objAccount As Common_Objects.UnitAccount = CType(rowSettings.OBJAccounts.Item(ComboIndex), Common_Objects.UnitAccount)
                        Dim UnitAccountID As Integer = objAccount.ID

                        'check to see if post payments is allowed 

                        If objPostingCode.Type = Enums.PostingCodeTypes.Payment And objAccount.DoNotAcceptPayment Then
                            If mPostPaymentsForDoNotAcceptAccounts = False Then
                                addRow = False
                            End If
                        End If
                        If objAccount.AccountingHold Then
                            If mPostPaymentsForAccountingHoldAccounts = False Then
                                addRow = False
                            End If
                        End If
                        If addRow = True Then

                            ' The transaction account is matched by combo position into
                            ' rowSettings.TransAccounts.
                            ComboIndex = TransAccountColCBOCell.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colTransAccount.Index).Value)
                            Dim objTransAccount As Common_Objects.TransactionAccount = CType(rowSettings.TransAccounts.Item(ComboIndex), Common_Objects.TransactionAccount)

                            myarTran.ARBasis = objClient.ARBasis

                            ' Same sign rule as for tagged rows: payment amounts typed as 200 are
                            ' posted as -200.
                            myarTran.Amount = CDec(IIf(objPostingCode.Type = Enums.PostingCodeTypes.Payment, -decNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colAmount.Index).Value), decNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colAmount.Index).Value)))

                            myarTran.BatchID = ID
                            myarTran.ClientID = objClient.ClientID
                            myarTran.PostingCodeID = objPostingCode.ID
                            myarTran.PostingCode = objPostingCode

                            Dim CostCenterId As Integer = 0
                            Dim CostCenterText As String = Nothing

                            ' A cost center is taken only when its combo index falls inside
                            ' rowSettings.CostCenters; -1 or an out-of-range index leaves
                            ' CostCenterId at 0.
                            ComboIndex = CType(GetDGCellByIndex_THREADSAFE(dgMain, row, colCostCenter.Index), DataGridViewComboBoxCell).Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, row, colCostCenter.Index).Value)

                            If ComboIndex > -1 And ComboIndex < rowSettings.CostCenters.Count Then
                                Dim costcenters As Common_Objects.ListItem = CType(rowSettings.CostCenters.Item(ComboIndex), Common_Objects.ListItem)
                                CostCenterId = CInt(costcenters.Value)
                                CostCenterText = costcenters.Text
                            End If
                            ' The default cost center comes from the posting code for the unit
                            ' account's group. An explicit selection replaces it: a group default
                            ' of 7 with a selected 12 gives 12, and no selection keeps 7.
                            Dim PostingCodeGroupId As Integer = gCore.UnitAccounts.GetGroupIDByUnitAccountID(UnitAccountID)
                            myarTran.CostCenterID = CType(myarTran.PostingCode.CostCenterIDByGroup(PostingCodeGroupId), Integer)

                            If CostCenterId > 0 Then
                                myarTran.CostCenterID = CostCenterId
                            End If
                            ' An empty description cell falls back to the posting code's line item
                            ' description.
                            myarTran.Description = CType(IIf(GetDGCellByIndex_THREADSAFE(dgMain, row, colDescription.Index).Value <> "",
                                                                GetDGCellByIndex_THREADSAFE(dgMain, row, colDescription.Index).Value, objPostingCode.LineItemDescription), String)

                            ' Manual rows carry no payment type, so -1 is stored in its place.
                            myarTran.PaymentType = CType(-1, Enums.PaymentTypes)
                            myarTran.PostingDate = CDate(dNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colPostingDate.Index).Value)).ToShortDateString
                            myarTran.RefNumber = CStr(GetDGCellByIndex_THREADSAFE(dgMain, row, colRefNumber.Index).Value)
                            myarTran.Source = Enums.TransactionSources.Manual
                            myarTran.SplitLinkID = 0
                            myarTran.TAcctID = objTransAccount.TAcctID
                            myarTran.UnitAccountID = UnitAccountID
                            myarTran.AppliedPayments.Clear()
                            myarTran.PrimaryOwnerDisplayName = sNull(GetDGCellByIndex_THREADSAFE(dgMain, row, colOwner.Index).Value)
                            myARTrans.Add(myarTran)
                        Else
                            GetDGCellByIndex_THREADSAFE(dgMain, row, colCheck.Index).Value = False
                        End If

                    End If
                End If
            End If

        Next
        ' Sorting places transactions next to each other before grouping, since the loop below
        ' only compares each transaction with the group currently being built.
        myARTrans.Sort(New ClientPCSorter)


        Dim currTrans As TransactionProcess = Nothing
        Dim transClientID As Integer = 0
        Dim transPostingCodeID As Integer = 0
        ' Key values of the group being built. A first transaction whose keys differ from these
        ' zeros and this fixed date opens the first group.
        Dim transPostDate As Date = #1/1/2000#
        Dim transCostCenterID As Integer = 0
        Dim transAddToDeposit As Boolean = False
        Dim payholder As AppliedPaymentsHolder
        Dim lstCreditPaymentsClient As New ArrayList

        For Each groupTrans As ARTransaction In myARTrans
            ' Any change in client, posting code, posting date, cost center or deposit flag closes
            ' the current group and opens a new one. For example, two payments for client 4 on the
            ' same date and code share one group, and a third for client 5 starts another.
            If groupTrans.ClientID <> transClientID Or groupTrans.PostingCode.ID <> transPostingCodeID Or groupTrans.PostingDate <> transPostDate Or groupTrans.CostCenterID <> transCostCenterID Or groupTrans.AddToDepositSlip <> transAddToDeposit Then
                'need to do this multiple times

                If Not currTrans Is Nothing Then
                    ' Posts the whole group at once. A failure stops the method, leaving groups
                    ' posted earlier in place and later ones unposted.
                    If currTrans.PostAR(DT, 0, strStatus, False) = False Then
                        MsgBox(strStatus, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    Dim lstPaymentRowsClientPayments As New ArrayList
                    Dim ClientID As Integer = 0

                    ' After posting, gathers the IDs of negative (payment) transactions for
                    ' auto-application. ClientID ends as the client of the group's last
                    ' transaction.
                    For Each cr As ARTransaction In currTrans.ARTransactions
                        If cr.Amount < 0 Then
                            lstPaymentRowsClientPayments.Add(cr.ID)
                        End If
                        ClientID = cr.ClientID
                    Next

                    ' One holder is kept per posted group, even when it has no payment IDs; only
                    ' holders with payments are applied later.
                    If ClientID > 0 Then
                        payholder = New AppliedPaymentsHolder
                        payholder.ClientID = ClientID
                        payholder.PaymentIDs = lstPaymentRowsClientPayments
                        lstCreditPaymentsClient.Add(payholder)
                    End If


                    ' Takes the first bound billing record of the incoming transaction. Manual
                    ' transactions have none, so the previous value is kept.
                    If groupTrans.BoundTransactions.Count > 0 Then
                        mCurBillingRecordID = CInt(groupTrans.BoundTransactions(0))
                    End If
                    If mCurBillingRecordID > 0 Then
                        ' Records the billing run for the billing record, client, batch, today's
                        ' date, the group's posting date and the current user.
                        sql = "EXEC SaveBillingRun " & iNull(mCurBillingRecordID, 1, True) & ", " & iNull(ClientID, 1, True) & ", " & iNull(ID, 1, True) &
                            ", " & dNull(Today, 1, True) & ", " & dNull(currTrans.PostingDate, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                        If DT.ExecuteSQL(sql, strStatus) = False Then
                            MsgBox(strStatus, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End If
                    ' Totals the posted amounts. Payments are negative, so the check below uses
                    ' the absolute value.
                    Dim decAmount As Decimal = 0
                    For Each creditTrans As ARTransaction In currTrans.PostedTransactions
                        decAmount = decAmount + creditTrans.Amount
                    Next


                    ' Deposit items are created only when deposit slips are in use, the group is a
                    ' payment group with a nonzero posted total, and the group is flagged for the
                    ' deposit slip.
                    If gDepositSettings.UseDepositSlips And currTrans.PostingCode.Type = Enums.PostingCodeTypes.Payment And decNull(Math.Abs(decAmount)) > 0 And currTrans.AddToDepositSlip Then
                        Dim DepositID As Integer = 0
                        ' Asks the database for an open deposit matching the client, the posting
                        ' code's debit GL account and the user.
                        sql = "EXEC GetOpenDepositID " & iNull(ClientID, 1, True) & ", " & iNull(currTrans.PostingCode.DebitGLAcctID, 1, True) &
                            ", " & iNull(gUsr.RefID, 1, True) & ", " & bNull(gDepositSettings.AllowMultiple, 1, True)
                        If DT.SelectScalarInteger(sql, DepositID, strStatus) Then
                            ' When no deposit is open, or multiple deposits are allowed, the user
                            ' may pick a register. A positive choice replaces the looked-up
                            ' deposit.
                            If DepositID = 0 Or gDepositSettings.AllowMultiple Then
                                Dim regID As Integer = SelectOpenDepositRegister_THREADSAFE(ClientID, currTrans.PostingCode.DebitGLAcctID)
                                If regID > 0 Then
                                    DepositID = regID
                                End If
                            End If
                            If DepositID > 0 Then


                                ' Each flagged transaction becomes a deposit item with a positive
                                ' amount, linked to the group's posted GL entry through TokenID.
                                For Each creditTrans As ARTransaction In currTrans.ARTransactions
                                    If creditTrans.AddToDepositSlip Then

                                        Dim Item As New DepositItem
                                        Item.Amount = Math.Abs(creditTrans.Amount)
                                        Item.CheckNumber = sNull(creditTrans.RefNumber)
                                        Item.DepositID = DepositID
                                        Item.GLTransactionID = currTrans.TokenID
                                        Item.Payer = creditTrans.PrimaryOwnerDisplayName
                                        Item.Save(strStatus)

                                    End If
                                Next


                            End If
                        End If
                    End If
                End If

                ' The new group takes its cost center, description, date, posting code and deposit
                ' flag from its first transaction.
                currTrans = New TransactionProcess(groupTrans.CostCenterID)

                currTrans.Description = groupTrans.Description
                currTrans.PostingDate = groupTrans.PostingDate
                currTrans.PostingCode = groupTrans.PostingCode
                currTrans.AddToDepositSlip = groupTrans.AddToDepositSlip

                currTrans.Source = GeneralLedgerEntry.GLSources.Manual

                transClientID = groupTrans.ClientID
                transPostingCodeID = groupTrans.PostingCodeID
                transPostDate = groupTrans.PostingDate
                transCostCenterID = groupTrans.CostCenterID
                transAddToDeposit = groupTrans.AddToDepositSlip
            End If
            ' Every transaction joins the current group, including the one that just opened it.
            currTrans.ARTransactions.Add(groupTrans)
        Next

        ' The loop only posts a group when the next key differs, so the last group is posted here.
        If currTrans IsNot Nothing Then
            If currTrans.PostAR(DT, 0, strStatus, False) = False Then
                MsgBox(strStatus, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            Dim lstPaymentRowsClientPayments As New ArrayList
            Dim ClientID As Integer = 0

            For Each cr As ARTransaction In currTrans.ARTransactions
                If cr.Amount < 0 Then
                    lstPaymentRowsClientPayments.Add(cr.ID)
                End If
                ClientID = cr.ClientID
                ' mCurClientID follows the transaction being examined, so the billing run below is
                ' saved for the right client.
                mCurClientID = cr.ClientID

                If cr.BoundTransactions.Count > 0 Then

                    ' When the bound billing record changes inside the group, the run for the
                    ' previous record is saved before switching to the new one.
                    If cr.BoundTransactions(0) <> mCurBillingRecordID And mCurBillingRecordID <> 0 Then
                        sql = "EXEC SaveBillingRun " & iNull(mCurBillingRecordID, 1, True) & ", " & iNull(mCurClientID, 1, True) & ", " & iNull(ID, 1, True) &
                            ", " & dNull(Today, 1, True) & ", " & dNull(currTrans.PostingDate, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                        If DT.ExecuteSQL(sql, strStatus) = False Then
                            MsgBox(strStatus, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End If
                    mCurBillingRecordID = CInt(cr.BoundTransactions(0))
                End If
            Next
            If ClientID > 0 Then
                payholder = New AppliedPaymentsHolder
                payholder.ClientID = ClientID
                payholder.PaymentIDs = lstPaymentRowsClientPayments
                lstCreditPaymentsClient.Add(payholder)
            End If

            ' Saves the run for the last billing record seen in the final group.
            If mCurBillingRecordID > 0 Then
                sql = "EXEC SaveBillingRun " & iNull(mCurBillingRecordID, 1, True) & ", " & iNull(mCurClientID, 1, True) & ", " & iNull(ID, 1, True) &
                    ", " & dNull(Today, 1, True) & ", " & dNull(currTrans.PostingDate, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                If DT.ExecuteSQL(sql, strStatus) = False Then
                    MsgBox(strStatus, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If
            Dim decAmount As Decimal = 0
            For Each creditTrans As ARTransaction In currTrans.PostedTransactions
                decAmount = decAmount + creditTrans.Amount
            Next

            ' Same deposit-slip rules as for the earlier groups.
            If gDepositSettings.UseDepositSlips And currTrans.PostingCode.Type = Enums.PostingCodeTypes.Payment And decNull(Math.Abs(decAmount)) > 0 And currTrans.AddToDepositSlip Then
                Dim DepositID As Integer = 0
                sql = "EXEC GetOpenDepositID " & iNull(ClientID, 1, True) & ", " & iNull(currTrans.PostingCode.DebitGLAcctID, 1, True) &
                    ", " & iNull(gUsr.RefID, 1, True) & ", " & bNull(gDepositSettings.AllowMultiple, 1, True)
                If DT.SelectScalarInteger(sql, DepositID, strStatus) Then
                    If DepositID = 0 Or gDepositSettings.AllowMultiple Then
                        Dim regID As Integer = SelectOpenDepositRegister_THREADSAFE(ClientID, currTrans.PostingCode.DebitGLAcctID)
                        If regID > 0 Then
                            DepositID = regID
                        End If
                    End If
                    If DepositID > 0 Then


                        For Each creditTrans As ARTransaction In currTrans.ARTransactions
                            If creditTrans.AddToDepositSlip Then

                                Dim Item As New DepositItem
                                Item.Amount = Math.Abs(creditTrans.Amount)
                                Item.CheckNumber = sNull(creditTrans.RefNumber)
                                Item.DepositID = DepositID
                                Item.GLTransactionID = currTrans.TokenID
                                Item.Payer = creditTrans.PrimaryOwnerDisplayName
                                Item.Save(strStatus)

                            End If
                        Next


                    End If
                End If
            End If

        End If

        ' Auto-application runs per client, for each group that produced payments. It uses the
        ' client's last successful closing date and its run-through-today setting.
        If mRunAutoApplication Then

            Dim appliedPayments As Integer = 0
            For Each applied As AppliedPaymentsHolder In lstCreditPaymentsClient
                If applied.PaymentIDs.Count > 0 Then
                    Dim auto As New BelteLin.ARAutomation(gUsr)
                    auto.RunAutoApplicationOfPaymentsByPaymentID(applied.ClientID, applied.PaymentIDs, CCSettings.GetLastClosingDate(applied.ClientID, Enums.ClosingTypes.Success), appliedPayments, Nothing, DT, CCSettings.GetAppliedPaymentRunThroughToday(applied.ClientID), strStatus)
                End If

            Next
        End If
    End Sub

#End Region

#End Region

End Class
