' Posts the journal entry typed into the grid to the general ledger. PostEntry turns each row with
' a positive debit or credit into a GeneralLedgerEntry, checks the set with ValidateBalance, and
' posts it under a transaction confirmation token that is finalized afterward. When auto-reverse
' is checked, the same entries are flipped and posted again under a second token dated on the
' reversal date. Copies of the posted entries are kept for reporting, and debits to flagged
' accounts can be added to deposit registers. SetGLIDs then writes the posted GLIDs back into the
' Master table rows behind the grid.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.XtraLayout
Imports System.Reflection
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports AlmeVo
Imports Serilog

Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns False with erMsg set for expected failures such as a reused token, a bad account, an
    ''' unbalanced set or a failed post. Unexpected exceptions are logged and rethrown. The Finally
    ''' block logs elapsed time even on early returns.
    ''' </summary>
    Private Function PostEntry(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", erMsg)
        Dim sw = Stopwatch.StartNew

        Try
            Dim blnOK As Boolean
            Dim arGLEntries As New ArrayList
            Dim arBankEntries As New ArrayList

            Dim sSQL As String = ""

            ' A zero token means a fresh attempt, so a new one is fetched. A kept token, left over
            ' from a failed earlier attempt, is first checked so that a transaction already
            ' finalized under it is not posted twice.
            If mTokenID = 0 Then
                sSQL = "EXEC GetTransactionConfirmationToken"
                If Not DT.SelectScalarInteger(sSQL, mTokenID, erMsg) Then Return False
            Else
                sSQL = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1)
                Dim IsAnExistingToken As Boolean
                If Not DT.SelectScalarInteger(sSQL, IsAnExistingToken, erMsg) Then Return False
                If IsAnExistingToken Then
                    erMsg = "This transaction has already been written to the database."
                    Return False
                End If
            End If

            ' Rows without a data row are skipped. So are rows whose debit and credit are both
            ' zero or negative; SetGLIDs repeats this exact test to match entries back to rows.
            For intRow As Integer = 0 To gvMain.RowCount - 1
                If gvMain.GetDataRow(intRow) Is Nothing Then Continue For
                Dim ar As New CaliberData.GeneralLedgerEntry
                Dim bolAllowed As Boolean = False
                Dim intGLID As Integer = 0
                Dim sDesc As String = ""
                Dim dAmt As Decimal = 0
                Dim dCAmt As Decimal = 0
                Dim intCostCenterID As Integer = 0

                '   "General Ledger Account", "Description", "Debit", "Credit", "Cost Center"
                intGLID = xNullFunctions.iNull(gvMain.GetRow(intRow)("General Ledger Account"))
                sDesc = xNullFunctions.sNull(gvMain.GetRow(intRow)("Description"))
                dAmt = xNullFunctions.decNull(gvMain.GetRow(intRow)("Debit"))
                dCAmt = xNullFunctions.decNull(gvMain.GetRow(intRow)("Credit"))
                intCostCenterID = xNullFunctions.iNull(gvMain.GetRow(intRow)("Cost Center"))
                If dAmt > 0 Or dCAmt > 0 Then

                    ' Debit wins when both columns are positive. For example, Debit 100 with
                    ' Credit 40 yields one debit entry of 100, and the 40 is dropped.
                    If dAmt > 0 Then
                        ar.Debit = True
                        ar.Amount = dAmt
                    Else
                        ar.Debit = False
                        ar.Amount = dCAmt
                    End If
                    ar.ClientID = curClientID
                    ar.Description = sDesc
                    ' Round-tripping through the short date string drops the time of day, so the
                    ' posting date is midnight.
                    ar.PostingDate = CDate(dtpPostingDate.Value.ToShortDateString)
                    ar.Source = CaliberData.GeneralLedgerEntry.GLSources.Misc
                    ar.TransactionID = mTokenID

                    ' The account is taken only from a matching item in mArGLExpense. An item
                    ' whose Tag is true marks a debit line for the deposit prompt below. Each
                    ' matched account is recorded once in mARAccountsChanged.
                    For Each li As Common_Objects.ListItem In mArGLExpense
                        If li.Value = intGLID Then
                            ar.AccountID = intGLID
                            If xNullFunctions.bNull(li.Tag) And ar.Debit = True Then
                                bolAllowed = True
                            End If
                            If mARAccountsChanged Is Nothing Then mARAccountsChanged = New ArrayList
                            If mARAccountsChanged.Contains(ar.AccountID) Then
                                '   no action
                            Else
                                mARAccountsChanged.Add(ar.AccountID)
                            End If

                            Exit For
                        End If
                    Next

                    ' If no item matched, AccountID keeps its initial value, and any non-positive
                    ' value stops the whole post with the row selected for the user.
                    If ar.AccountID <= 0 Then
                        Me.gvMain.SelectRow(intRow)
                        erMsg = "One of the line items doesn't appear to have a valid GL account, please verify your entries."
                        Return False
                    End If

                    ar.CostCenterID = intCostCenterID

                    arGLEntries.Add(ar)
                    ' arBankEntries holds the same objects as arGLEntries, not copies.
                    If bolAllowed Then arBankEntries.Add(ar)

                End If
            Next

            If arGLEntries.Count > 0 Then
                Try
                    ' ValidateBalance signals imbalance by throwing. The full exception text,
                    ' stack included, becomes erMsg.
                    ValidateBalance(arGLEntries.Cast(Of CaliberData.GeneralLedgerEntry).ToList)
                Catch ex As Exception
                    erMsg = ex.ToString()
                    Return False
                End Try

                If DT.PostGLEntries(arGLEntries, erMsg) Then
                    ' The token is finalized only after PostGLEntries succeeds. This is what makes
                    ' the existence check above refuse a repeat.
                    sSQL = "EXEC FinalizeTransactionConfirmation " & xNullFunctions.iNull(mTokenID, 1)
                    If Not DT.ExecuteSQL(sSQL, erMsg, Nothing) Then Return False

                    ' Field-by-field copies are taken here because the reversal block below
                    ' changes these same entry objects in place. The copies keep the original
                    ' side, date, description and GLID.
                    mlGLEntriesForReport = New List(Of CaliberData.GeneralLedgerEntry)

                    Dim arAllocations As ArrayList = New ArrayList

                    For Each ar As CaliberData.GeneralLedgerEntry In arGLEntries
                        Dim ar2 As New CaliberData.GeneralLedgerEntry
                        ar2.AccountID = ar.AccountID
                        ar2.Amount = ar.Amount
                        ar2.ClientID = ar.ClientID
                        ar2.CostCenterID = ar.CostCenterID
                        ar2.Description = ar.Description
                        ar2.Debit = ar.Debit
                        ar2.GLID = ar.GLID
                        ar2.LongDescription = ar.LongDescription
                        ar2.PostingDate = ar.PostingDate
                        ar2.Source = ar.Source
                        ar2.TransactionID = ar.TransactionID
                        mlGLEntriesForReport.Add(ar2)
                    Next
                Else
                    Return False
                End If
            End If

            If chkAutoReverse.Checked Then

                Dim d As Date = dtpReversalDate.Value
                ' The time part is zeroed, so the reversal posts at midnight like the original
                ' posting date.
                Dim reversalDate As Date = New Date(d.Year, d.Month, d.Day, 0, 0, 0)

                Dim sTokenSQL As String

                Dim reversalTokenID As Integer = 0

                sTokenSQL = "EXEC GetTransactionConfirmationToken"

                If Not DT.SelectScalarInteger(sTokenSQL, reversalTokenID, erMsg) Then Return False

                ' Each entry switches side, moves to the reversal date and the new token, gets a
                ' "[REVERSAL] - " prefix, and has its GLID reset to 0 before posting. Amounts,
                ' accounts and cost centers are unchanged.
                For Each ar2 As CaliberData.GeneralLedgerEntry In arGLEntries
                    ar2.Debit = Not (ar2.Debit)
                    ar2.PostingDate = reversalDate
                    ar2.TransactionID = reversalTokenID
                    ar2.Description = "[REVERSAL] - " & ar2.Description
                    ar2.GLID = 0
                Next

                If DT.PostGLEntries(arGLEntries, erMsg) Then
                    sSQL = "EXEC FinalizeTransactionConfirmation " & xNullFunctions.iNull(reversalTokenID, 1)
                    If Not DT.ExecuteSQL(sSQL, erMsg, Nothing) Then Return False
                    ' These copies carry the reversal's state, separate from mlGLEntriesForReport.
                    mlGLReversalEntriesForReport = New List(Of CaliberData.GeneralLedgerEntry)

                    For Each ar2 As CaliberData.GeneralLedgerEntry In arGLEntries
                        Dim ar3 As New CaliberData.GeneralLedgerEntry
                        ar3.AccountID = ar2.AccountID
                        ar3.Amount = ar2.Amount
                        ar3.ClientID = ar2.ClientID
                        ar3.CostCenterID = ar2.CostCenterID
                        ar3.Description = ar2.Description
                        ar3.GLID = ar2.GLID
                        ar3.LongDescription = ar2.LongDescription
                        ar3.PostingDate = ar2.PostingDate
                        ar3.Source = ar2.Source
                        ar3.TransactionID = ar2.TransactionID
                        ar3.Debit = ar2.Debit
                        mlGLReversalEntriesForReport.Add(ar3)
                    Next
                Else
                    Return False
                End If
            End If

            If Globals.gDepositSettings.UseDepositSlips Then

                If arBankEntries.Count > 0 Then
                    ' The prompt is shown once for the whole entry, not once per bank line.
                    Dim res As MsgBoxResult = MsgBox("This journal entry includes a debit amount to a bank account and would, by default, be considered a deposit. If you don't want Caliber to flag this as a deposit, click the 'No' button." & vbCrLf & vbCrLf & "Do you want to flag this as a deposit?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Bank Deposit Entry")

                    If res = MsgBoxResult.Yes Then
                        ' By this point, entries may already have been flipped by the reversal
                        ' block. Only ClientID, AccountID and Amount are read here, and the
                        ' reversal leaves those unchanged.
                        For Each arEntry As CaliberData.GeneralLedgerEntry In arBankEntries
                            Dim x As Integer = 0
                            sSQL = "EXEC GetOpenDepositID " & xNullFunctions.iNull(arEntry.ClientID, 1) & ", " & xNullFunctions.iNull(arEntry.AccountID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", " & xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1)

                            If DT.SelectScalarInteger(sSQL, x, erMsg) Then
                                ' A result of 0 means no open deposit was found, so the user is
                                ' asked to pick a register. Cancelling leaves x at 0, and that
                                ' line is not added to a deposit.
                                If x = 0 Then
                                    Dim frmDR As frmSelectOpenDepositRegister = New frmSelectOpenDepositRegister(arEntry.ClientID, arEntry.AccountID, 0)
                                    If frmDR.ShowDialog = DialogResult.OK Then
                                        x = frmDR.DepositID
                                    End If
                                End If
                                If x > 0 Then
                                    Dim ZDI As New Common_Objects.DepositItem
                                    ZDI.Amount = xNullFunctions.decNull(arEntry.Amount)
                                    ' Both CheckNumber and GLTransactionID are set to mTokenID,
                                    ' the original transaction's token. mTokenID is reset to 0
                                    ' only after this loop.
                                    ZDI.CheckNumber = mTokenID
                                    ZDI.DepositID = x
                                    ZDI.GLTransactionID = mTokenID
                                    ZDI.Payer = "Journal Entry"
                                    ZDI.Save(erMsg)
                                End If
                            Else
                                ' A lookup failure is shown to the user, and the loop moves on to
                                ' the next bank entry instead of failing the post.
                                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                            End If
                        Next
                    End If
                End If
            End If

            If mARAccountsChanged Is Nothing Then mARAccountsChanged = New ArrayList

            ' Clearing the token means the next post fetches a new one.
            mTokenID = 0
            ' GLIDs come from the report copies, which still hold the original post's GLIDs; the
            ' reversal has zeroed them on the shared objects. With no entries,
            ' mlGLEntriesForReport may hold a previous post's data, so the empty list is passed
            ' instead.
            SetGLIDs(If(arGLEntries.Count > 0, New ArrayList(mlGLEntriesForReport), arGLEntries))
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    ''' <summary>
    ''' Splits entries on the Debit flag and compares the two totals exactly. For example, debits
    ''' 100 + 50 against a credit of 150 pass. A credit of 140 throws "Debits: 150 Credits: 140". An
    ''' empty set sums to 0 on both sides and passes.
    ''' </summary>
    Public Sub ValidateBalance(arEntries As IEnumerable(Of CaliberData.GeneralLedgerEntry))
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", arEntries, trackReentry:=False)
        Dim sw = Stopwatch.StartNew

        Try
            Dim debitSum As Decimal = 0
            Dim creditSum As Decimal = 0

            For Each ar In arEntries.ToList.FindAll(Function(c) c.Debit = True)
                debitSum += ar.Amount
            Next

            For Each ar In arEntries.ToList.FindAll(Function(c) c.Debit <> True)
                creditSum += ar.Amount
            Next

            If debitSum <> creditSum Then
                Throw New Exception(String.Format("Unbalanced Journal Entry detected: {0}Debits: {1} Credits: {2}", Environment.NewLine, debitSum, creditSum))
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Writes each entry's GLID back to the Master table. This assumes the entries are in the same
    ''' order as the grid rows that PostEntry posted, passing over the rows it skipped.
    ''' </summary>
    Private Sub SetGLIDs(arGLEntries As ArrayList)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", arGLEntries, trackReentry:=False)
        Dim sw = Stopwatch.StartNew

        Try
            Dim x As Integer = 0
            Dim ds As Integer = 0
            For Each ar As CaliberData.GeneralLedgerEntry In arGLEntries
                ' Advances past the same rows PostEntry skipped. For example, with row 0 debit
                ' 100, row 1 empty and row 2 credit 100, the first entry maps to row 0 and the
                ' second skips row 1 to land on row 2.
                While x < gvMain.RowCount AndAlso (gvMain.GetDataRow(x) Is Nothing OrElse (xNullFunctions.decNull(gvMain.GetRow(x)("Debit")) <= 0 AndAlso xNullFunctions.decNull(gvMain.GetRow(x)("Credit")) <= 0))
                    x += 1
                End While
                ' Converts the view row to its data source index. The view may be sorted or
                ' filtered, so the visible position need not match the Master table position.
                ds = gvMain.GetDataSourceRowIndex(x)
                mDSSource.Tables("Master").Rows(ds).Item("GLID") = ar.GLID
                ' Moves past the row just used, so the next entry starts its search at the
                ' following row.
                x += 1
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

End Class
