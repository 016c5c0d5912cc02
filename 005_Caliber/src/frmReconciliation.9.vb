' Builds the reconciliation reports, posts the bank fee and interest entries to the general
' ledger, and recomputes the on-screen reconciliation totals. Both UpdateReconciledBalance and
' RunReconiliationReport walk dgChecks and dgDeposits, using cell 0 as the cleared flag and the
' row Tag as either a ReconciliationItem or a ReconciliationDepositSlip. UpdateReconciledBalance
' stores its sums in form fields such as curOutstandingChecks, mCalculatedBalance and
' mCurDifference, and the report constructors read those fields, so the reports show whatever
' figures were last computed there. ProcessBankFee and ProcessInterest each post through
' PostGLEntry, tagged with the reconciliation ID and the GLReconciliation source.
Imports Caliber.Common
Imports CaliberData
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Reports.Common
Imports ReportGenUtility
Imports Serilog

Partial Public Class frmReconciliation
    Inherits Form

    ''' <summary>
    ''' Returns True only when both the full report and the outstanding-only report have been run
    ''' and saved; on failure erMsg carries the reason. iReconReportID receives the full report's
    ''' ID, and both IDs are appended to arReportIDsForDocuments.
    ''' </summary>
    Private Overloads Function RunReconiliationReport(ReconID As Integer, ByRef iReconReportID As Integer, ByRef arReportIDsForDocuments As ArrayList, COAAccountID As Integer, ByRef erMsg As String) As Boolean

        Using timer = LoggingService.MethodTimeLogger.Enter(module_name:= LoggingService.Modules.Gl_Reconciliation)

            Try

                Dim ds As New DataSet

                ' The IsOpen column is added to the shared Transactions table before cloning so
                ' every cloned table can hold the slip flag set further down; if Transactions
                ' already has a column of that name, Add throws and the catch returns False.
                mDS.Tables("Transactions").Columns.Add("IsOpen", GetType(Boolean))
                ' Clone copies only the schema, so each of the four tables starts empty with
                ' identical columns; Copy keeps the new TableName, which the loops below use to
                ' find it.
                Dim dt As DataTable = mDS.Tables("Transactions").Clone()
                dt.TableName = "ClearedChecks"
                ds.Tables.Add(dt.Copy())

                dt = mDS.Tables("Transactions").Clone()
                dt.TableName = "UnclearedChecks"
                ds.Tables.Add(dt.Copy())

                dt = mDS.Tables("Transactions").Clone()
                dt.TableName = "ClearedDeposits"
                ds.Tables.Add(dt.Copy())

                dt = mDS.Tables("Transactions").Clone()
                dt.TableName = "UnclearedDeposits"
                ds.Tables.Add(dt.Copy())

                ' A checked cell 0 sends the item to the cleared table, anything else to the
                ' uncleared one; ItemArray values are placed by position, so they line up with the
                ' cloned Transactions columns.
                For Each row As DataGridViewRow In dgChecks.AllRows
                    If CBool(Me.dgChecks.GetCellValue(row, 0)) Then
                        ds.Tables("ClearedChecks").Rows.Add(CType(row.Tag, ReconciliationItem).DR.ItemArray)
                    Else
                        ds.Tables("UnclearedChecks").Rows.Add(CType(row.Tag, ReconciliationItem).DR.ItemArray)
                    End If
                Next

                For Each row As DataGridViewRow In dgDeposits.AllRows
                    Dim newRow As DataRow
                    Dim depositDate As DateTime
                    If CBool(dgDeposits.GetCellValue(row, 0)) Then
                        ' Tags of any other type are skipped without error, so such rows never
                        ' reach the report.
                        If TypeOf row.Tag Is ReconciliationItem Then
                            ds.Tables("ClearedDeposits").Rows.Add(CType(row.Tag, ReconciliationItem).DR.ItemArray)
                        ElseIf TypeOf row.Tag Is ReconciliationDepositSlip Then
                            Dim ds1 As ReconciliationDepositSlip = CType(row.Tag, ReconciliationDepositSlip)
                            newRow = ds.Tables("ClearedDeposits").NewRow()
                            ' An open slip uses its open date; a closed one converts
                            ' PostingDateString, and if that conversion throws (for example on an
                            ' unparsable string) the row still gets added with a fixed 1 January
                            ' 2000 date.
                            Try
                                If ds1.IsOpen Then 'If the deposit slip is open, set the post date to the deposit slip open date.
                                    depositDate = ds1.OpenDate
                                Else  'if the deposit slip is closed, set the post date to the deposit post date.
                                    depositDate = CType(ds1.PostingDateString, DateTime)
                                End If


                            Catch ex As Exception
                                depositDate = New DateTime(2000, 1, 1)
                            End Try
                            newRow("PostingDate") = depositDate 'posting date
                            ' Slip rows are built field by field since a slip has no source
                            ' DataRow; text columns get empty strings so they are not left null
                            ' like the other unset columns.
                            newRow("Debit") = False 'debit
                            newRow("Amount") = ds1.CalculatedAmount() 'amount
                            newRow("Description") = ds1.Description 'description
                            newRow("CheckNumber") = "" ' check number
                            newRow("PostingCode") = ""
                            newRow("LineItemDescription") = ""
                            newRow("IsOpen") = ds1.IsOpen
                            ds.Tables("ClearedDeposits").Rows.Add(newRow)
                        End If
                    Else
                        If TypeOf row.Tag Is ReconciliationItem Then
                            ds.Tables("UnclearedDeposits").Rows.Add(CType(row.Tag, ReconciliationItem).DR.ItemArray)
                        ElseIf TypeOf row.Tag Is ReconciliationDepositSlip Then

                            ' Same row construction as the cleared branch, only the target table
                            ' differs; a change to one branch has to be copied to the other.
                            Dim ds1 As ReconciliationDepositSlip = CType(row.Tag, ReconciliationDepositSlip)
                            newRow = ds.Tables("UnclearedDeposits").NewRow()
                            Try
                                If ds1.IsOpen Then 'If the deposit slip is open, set the post date to the deposit slip open date.
                                    depositDate = ds1.OpenDate
                                Else  'if the deposit slip is closed, set the post date to the deposit post date.
                                    depositDate = CType(ds1.PostingDateString, DateTime)
                                End If
                            Catch ex As Exception
                                depositDate = New DateTime(2000, 1, 1)
                            End Try
                            newRow("PostingDate") = depositDate 'posting date
                            newRow("Debit") = False 'debit
                            newRow("Amount") = ds1.CalculatedAmount() 'amount
                            newRow("Description") = ds1.Description 'description
                            newRow("CheckNumber") = "" ' check number
                            newRow("PostingCode") = ""
                            newRow("LineItemDescription") = ""
                            newRow("IsOpen") = ds1.IsOpen
                            ds.Tables("UnclearedDeposits").Rows.Add(newRow)
                        End If
                    End If
                Next

                ' Interest is listed as a cleared deposit and bank fees as a cleared check, so
                ' both appear among the cleared items; only Description, PostingDate and Amount
                ' are filled, the rest stay DBNull.
                If mInterest <> 0 Then
                    'add the interest entry
                    Dim drtemp = ds.Tables("ClearedDeposits").NewRow
                    drtemp("Description") = CType(Me.cmbInterestGLAccount.SelectedItem, Object).ToString()
                    drtemp("PostingDate") = Me.dtpInterestPostDate.Value.ToShortDateString()
                    drtemp("Amount") = mInterest
                    ds.Tables("ClearedDeposits").Rows.Add(drtemp)
                End If
                If mBankFees <> 0 Then
                    Dim drtemp = ds.Tables("ClearedChecks").NewRow
                    drtemp("Description") = CType(Me.cmbBankFeeGLAccount.SelectedItem, Object).ToString
                    drtemp("PostingDate") = Me.dtpBankFeesPostDate.Value.ToShortDateString
                    drtemp("Amount") = mBankFees
                    ds.Tables("ClearedChecks").Rows.Add(drtemp)
                End If

                ' The current-balance argument is the GL balance after fees and interest, the same
                ' value shown in lblGLBalance; e.g. 1000 − 15 fees + 2.50 interest gives 987.50.
                Dim TheReport As New Reports.ReconciliationReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ds, mReconciledBalance, mCurBalance - mBankFees + mInterest, mStatementBalance, Me.dtpStatementDate.Value, curOutstandingChecks, curOutstandingDeposits, mCalculatedBalance, mCurDifference, mBankSummaryLine, mClientName, ReconID)
                ' Run and save each return False early with erMsg set; if the second report fails,
                ' the first report is already saved and its ID already added to the output list.
                If Not TheReport.RunReport(erMsg) Then
                    Return False
                Else
                    TheReport.RefID = COAAccountID
                    If Not TheReport.SaveReport(erMsg) Then
                        Return False
                    End If
                    iReconReportID = TheReport.ReportID
                    arReportIDsForDocuments.Add(TheReport.ReportID)
                End If

                ' Uses the same dataset and figures as the full report; its ID goes only into
                ' arReportIDsForDocuments, not iReconReportID.
                Dim TheReport1 As New Reports.ReconcilationReportOutstandingOnly(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ds, mReconciledBalance, mCurBalance - mBankFees + mInterest, mStatementBalance, Me.dtpStatementDate.Value, curOutstandingChecks, curOutstandingDeposits, mCalculatedBalance, mCurDifference, mBankSummaryLine, mClientName, ReconID)
                If Not TheReport1.RunReport(erMsg) Then
                    Return False
                Else
                    TheReport1.RefID = COAAccountID
                    If Not TheReport1.SaveReport(erMsg) Then
                        Return False
                    End If
                    arReportIDsForDocuments.Add(TheReport1.ReportID)
                End If

                ' Viewers open only after both reports are saved, the outstanding-only one first.
                ReportGenUtility.Functions.ShowReportViewer(TheReport1, False)

                ReportGenUtility.Functions.ShowReportViewer(TheReport, False)

                Return True

            Catch ex As Exception
                ' Any exception, including a failing cast or column add above, is reported through
                ' erMsg rather than rethrown.
                erMsg = ex.Message
                Return False
            End Try
        End Using

    End Function
    ''' <summary>
    ''' Posts one cash-basis GL entry for the amount typed in txtBankFees, between the selected fee
    ''' account and the reconciled asset account, with the fee account passed before the asset
    ''' account, the reverse of ProcessInterest. CDec throws on non-numeric text and an empty
    ''' fee-account selection makes the cast fail; both end in the catch with False.
    ''' </summary>
    Private Function ProcessBankFee(ReconciledID As Integer, ByRef erMsg As String) As Boolean
        Using timer = LoggingService.MethodTimeLogger.Enter(module_name:=LoggingService.Modules.Gl_Reconciliation)
            Try
                Dim AssetAccountID As Integer

                AssetAccountID = Me.mAccountID
                Dim bankFeeAccountID As Integer = CType(Me.cmbBankFeeGLAccount.SelectedItem, SharedObjects.ComboObj).ID
                Dim bankFee As Decimal = CDec(Me.txtBankFees.Text.Trim)
                ' Cost center 0 is used when no fee cost center is selected.
                Dim bankFeeCC As Integer = 0
                If Me.cmbBankFeeCC.SelectedItem IsNot Nothing Then
                    bankFeeCC = CType(Me.cmbBankFeeCC.SelectedItem, SharedObjects.ComboObj).ID
                End If

                If Not PostGLEntry(bankFee,
                                   bankFeeAccountID,
                                   AssetAccountID,
                                   Me.mClientID,
                                   bankFeeCC,
                                   Me.dtpBankFeesPostDate.Value,
                                   False,
                                   "Bank Statement Fees",
                                   Enums.AccountingBasis.Cash,
                                   GeneralLedgerEntry.GLSources.GLReconciliation,
                                   ReconciledID,
                                   erMsg) Then

                    Return False
                End If

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        End Using
    End Function
    ''' <summary>
    ''' Posts interest under mARBasis. When mARCCTotals has entries, one entry is posted per cost
    ''' center using each item's own amount; otherwise the whole text-box amount is posted once
    ''' under cost center 0. Example: totals {CC 3: 10, CC 5: 0} post a single entry of 10 for CC 3.
    ''' </summary>
    Private Function ProcessInterest(ReconciledID As Integer, ByRef erMsg As String) As Boolean
        Using timer = LoggingService.MethodTimeLogger.Enter(module_name:=LoggingService.Modules.Gl_Reconciliation)
            Try

                Dim CCEntryPosted As Boolean = False
                Dim InterestGLAccountID As Integer = CType(Me.cmbInterestGLAccount.SelectedItem, SharedObjects.ComboObj).ID
                Dim AssetAccountID As Integer = mAccountID
                ' Parsed before the cost-center check, so non-numeric text fails the method even
                ' when per-cost-center totals supply the amounts.
                Dim interestAmount As Decimal = CDec(Me.txtInterestEarned.Text.Trim)
                Dim interestCC = 0

                If Me.mARCCTotals IsNot Nothing AndAlso Me.mARCCTotals.Count > 0 Then
                    ' Set as soon as the list has entries, so even when every amount is zero or
                    ' negative and nothing posts inside the loop, the single fallback entry is not
                    ' posted either.
                    CCEntryPosted = True
                    For Each ccItem As CCTotal In Me.mARCCTotals
                        interestAmount = ccItem.Amount
                        interestCC = ccItem.CCID

                        ' Zero or negative cost-center amounts are skipped rather than posted.
                        If interestAmount > 0 Then


                            If Not PostGLEntry(interestAmount,
                                               AssetAccountID,
                                               InterestGLAccountID,
                                               mClientID,
                                               interestCC,
                                               Me.dtpInterestPostDate.Value,
                                               True,
                                               "Bank Statement Interest",
                                               Me.mARBasis,
                                               GeneralLedgerEntry.GLSources.GLReconciliation,
                                               ReconciledID,
                                               erMsg) Then

                                ' A failed posting stops the loop; entries already posted for
                                ' earlier cost centers stay posted.
                                Return False
                            End If
                        End If
                    Next
                End If

                ' Fallback path: one entry for the full txtInterestEarned amount with no cost
                ' center.
                If Not CCEntryPosted Then
                    interestCC = 0

                    If Not PostGLEntry(interestAmount,
                                           AssetAccountID,
                                           InterestGLAccountID,
                                           mClientID,
                                           interestCC,
                                           Me.dtpInterestPostDate.Value,
                                           True,
                                           "Bank Statement Interest",
                                           Me.mARBasis,
                                           GeneralLedgerEntry.GLSources.GLReconciliation,
                                           ReconciledID,
                                           erMsg) Then

                        Return False
                    End If
                End If

                Return True


            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Rebuilds the cleared and outstanding totals from the grid rows, writes every summary label,
    ''' and recomputes mCalculatedBalance and mCurDifference, which the report later reads. It has
    ''' no Try block, so a row whose Tag is not a ReconciliationItem in dgChecks raises an exception
    ''' to the caller; it otherwise returns True.
    ''' </summary>
    Private Function UpdateReconciledBalance() As Boolean

        Using timer = LoggingService.MethodTimeLogger.Enter(module_name:=LoggingService.Modules.Gl_Reconciliation)
            ' The totals are accumulated with += below, so they must be zeroed first or each
            ' refresh would add onto the previous sums.
            Me.curOutstandingChecks = 0
            Me.curOutstandingDeposits = 0
            Me.curClearedChecks = 0
            Me.curClearedDeposits = 0


            ' The last-reconciled suffix is appended only when mLastReconciledDateString is
            ' non-empty.
            Me.lblReconciledBalance.Text = ("Reconciled Balance: " & Functions.FormatCurrency(Me.mReconciledBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")) & IIf(mLastReconciledDateString = "", "", " - Last Reconciled: " & mLastReconciledDateString)

            For Each row As DataGridViewRow In dgChecks.AllRows
                If CBool(dgChecks.GetCellValue(row, 0)) Then
                    ' Amounts pass through decNull with 0 as the fallback argument before being
                    ' summed.
                    Me.curClearedChecks += xNullFunctions.decNull(CType(row.Tag, ReconciliationItem).Amount, 0, True, Nothing)
                Else
                    Me.curOutstandingChecks += xNullFunctions.decNull(CType(row.Tag, ReconciliationItem).Amount, 0, True, Nothing)
                End If
            Next

            For Each row As DataGridViewRow In dgDeposits.AllRows
                If CBool(dgDeposits.GetCellValue(row, 0)) Then
                    If TypeOf row.Tag Is ReconciliationItem Then
                        Me.curClearedDeposits += xNullFunctions.decNull(CType(row.Tag, ReconciliationItem).Amount, 0, True, Nothing)
                    ElseIf TypeOf row.Tag Is ReconciliationDepositSlip Then
                        ' Deposit slips contribute their CalculatedAmount, the same value written
                        ' to the report's Amount column.
                        Me.curClearedDeposits += xNullFunctions.decNull(CType(row.Tag, ReconciliationDepositSlip).CalculatedAmount, 0, True, Nothing)
                    End If
                Else
                    If TypeOf row.Tag Is ReconciliationItem Then
                        Me.curOutstandingDeposits += xNullFunctions.decNull(CType(row.Tag, ReconciliationItem).Amount, 0, True, Nothing)
                    ElseIf TypeOf row.Tag Is ReconciliationDepositSlip Then
                        Me.curOutstandingDeposits += xNullFunctions.decNull(CType(row.Tag, ReconciliationDepositSlip).CalculatedAmount, 0, True, Nothing)
                    End If
                End If
            Next

            Me.lblGLBalance.Text = Functions.FormatCurrency(Me.mCurBalance - Me.mBankFees + Me.mInterest, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.llOutstandingChecks.Text = Functions.FormatCurrency(Me.curOutstandingChecks, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.llOutstandingPayments.Text = Functions.FormatCurrency(Me.curOutstandingDeposits, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.lblClearedChecks.Text = Functions.FormatCurrency(Me.curClearedChecks, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.lblClearedDeposits.Text = Functions.FormatCurrency(Me.curClearedDeposits, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.lblStatementBalance.Text = Functions.FormatCurrency(Me.mStatementBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

            ' Only cleared items move the balance; outstanding ones are shown but not applied.
            ' Example: 5000 reconciled − 1200 cleared checks + 800 cleared deposits − 15 fees +
            ' 2.50 interest = 4587.50.
            Me.mCalculatedBalance = Me.mReconciledBalance - Me.curClearedChecks + Me.curClearedDeposits - Me.mBankFees + Me.mInterest
            Me.lblCalcBalance.Text = Functions.FormatCurrency(Me.mCalculatedBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.lblInterest.Text = Functions.FormatCurrency(Me.mInterest, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Me.lblBankFees.Text = Functions.FormatCurrency(Me.mBankFees, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            ' Statement balance minus calculated balance; with a 4600 statement and the 4587.50
            ' above, the difference is 12.50.
            Me.mCurDifference = Me.mStatementBalance - Me.mCalculatedBalance
            Me.lblGLDifference.Text = Functions.FormatCurrency(Me.mCurDifference, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

            Return True
        End Using

    End Function
End Class
