' Toolbar and menu handlers for the transaction account ledger form. Each one follows the same
' pattern: it logs entry with MethodTimeLogger, starts a stopwatch, and does its work inside Try.
' Failures are logged as faults and rethrown, and elapsed time is logged in Finally. The handlers
' share the form's state: mCurUnitAccount, mCurUnitTransactionAccount, ARTCollection, and
' SourceDT. SourceDT rows are located with ARTCollection.IndexOf, so both must stay in the same
' order. Handlers that change ledger data end with ReloadThisTransactionAccount, and handlers that
' change display options end with SaveSettings.
Option Explicit On
Imports System.Reflection
Imports Common_Objects
Imports Reports
Imports ReportGenUtility
Imports CaliberData
Imports BelteLin
Imports AlmeVo

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub tsbLateHistory_Click(sender As Object, e As EventArgs) Handles tsbLateHistory.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Passes both the account's individual fields and the whole mCurUnitAccount object.
            ' With no current account the member access throws, and the Catch below logs the error
            ' and rethrows it.
            AddNewDelinquency(mCurUnitAccount.ClientID, mCurUnitAccount.ID, mCurUnitAccount.AccountNumber, mCurUnitAccount.Unit, mCurUnitAccount)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' Throw without an argument rethrows the same exception with its stack intact, so
            ' callers still see the failure after it has been logged.
            Throw
        Finally
            sw.Stop()
            ' Finally runs on success and on failure, so a timing entry is written even for calls
            ' that faulted.
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbChangeTransactionAccounts_Click(sender As Object, e As EventArgs) Handles tsbChangeTransactionAccounts.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim al As ArrayList
            Dim f As frmTransferTransactions
            Dim drv As DataGridViewRow
            Dim co As SharedObjects.ComboObj
            Dim curValue As Decimal

            ' Builds the choice list for the transfer dialog. Each entry is the id of the
            ' TransactionAccount stored in a row's Tag, plus that object's ToString text. A row
            ' whose Tag is not a TransactionAccount makes CType throw.
            al = New ArrayList
            For Each drv In dgTAccts.AllRows
                co = New SharedObjects.ComboObj(CType(drv.Tag, Common_Objects.TransactionAccount).TAcctID, drv.Tag.ToString)
                al.Add(co)
            Next

            f = New frmTransferTransactions(ARTCollection, al, CustomColors, CType(mCurUnitTransactionAccount, Common_Objects.TransactionAccount).TAcctID)
            If f.ShowDialog() = DialogResult.OK Then
                ' Column 2 of the account grid holds the running value. The net change is
                ' subtracted from the selected row and added to the row whose id equals
                ' NewTransactionAccount. For example, 500 selected, 80 target and a change of 120
                ' give 380 and 200. If no row matches, only the subtraction happens.
                curValue = CDec(dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2))
                dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, curValue - CDec(f.NetValueChange))
                For Each drv In dgTAccts.AllRows
                    If CType(drv.Tag, Common_Objects.TransactionAccount).TAcctID = CInt(f.NewTransactionAccount) Then
                        curValue = CDec(dgTAccts.GetCellValue(drv, 2))
                        dgTAccts.SetCellValue(drv, 2, curValue + CDec(f.NetValueChange))
                    End If
                Next

                ' The grid cells were patched by hand above, and the ledger for the current
                ' account is then reloaded to match.
                ReloadThisTransactionAccount()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub mniPrintConfirmation_Click(sender As Object, e As EventArgs) Handles mniPrintConfirmation.Click
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sMsg As String
            Dim art As ARTransaction
            Dim frm As frmAREntry
            ' The Catch in the inner Try reuses this local variable rather than declaring its own.
            Dim ex As Exception
            ' Any exception while printing is caught here, logged and shown to the user.
            Try
                If gvmain.SelectedRowsCount > 0 Then
                    'Print Confirmation
                    sMsg = ""
                    ' Only the first selected row is used. Its row handle is used directly as an
                    ' index into ARTCollection, which holds only while the grid's rows line up
                    ' with the collection.
                    art = CType(ARTCollection(gvmain.GetSelectedRows()(0)), ARTransaction)
                    ' An entry form is constructed only to call its PrintConfirmationReport
                    ' method. When the method returns False, the text in sMsg after the call is
                    ' shown to the user.
                    frm = New frmAREntry(mCurUnitAccount, mCurUnitTransactionAccount)
                    If frm.PrintConfirmationReport(art, pd1, sMsg) = False Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
                    End If
                End If
            Catch ex
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbShowReversals_Click(sender As Object, e As EventArgs) Handles tsbShowReversals.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            'Switch which data source we are going to show
            SwitchDataSource()

            'Get the Totals   
            Dim rank As Decimal = 0
            ' Running balance over visible rows only, in collection order. Hidden rows keep
            ' whatever Balance they already had. For example, visible amounts 100 and -40, then a
            ' hidden 25, then a visible 10, give balances of 100, 60, unchanged and 70.
            For Each art In ARTCollection
                If RowVisibility(ARTCollection.IndexOf(art)) = True Then
                    rank = rank + art.Amount
                    SourceDT.Rows(ARTCollection.IndexOf(art))("Balance") = rank
                End If
            Next

            pnlMain.Refresh()
            ' Persists the toggle's new state along with the other ledger settings.
            SaveSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbBreakdownByPC_Click(sender As Object, e As EventArgs) Handles tsbBreakdownbyPC.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim ar As ArrayList
            Dim up As Decimal
            Dim pcTotals As String
            Dim pcSum As Decimal
            Dim art As ARTransaction

            ar = New ArrayList
            up = 0
            pcTotals = ""
            pcSum = 0
            For Each art In Me.ARTCollection
                If RowVisibility(ARTCollection.IndexOf(art)) = True Then
                    ' Reads the open amount from the row matching this transaction, with a null
                    ' value treated as 0.
                    Dim amt As Decimal = xNullFunctions.decNull(SourceDT.Rows(Me.ARTCollection.IndexOf(art))("Open Amount"), 0, True, Nothing)
                    ' Skips any transaction flagged as reversed or carrying a reversal id, so
                    ' neither side of a reversal counts toward the breakdown.
                    If (art.Reversed Or art.ReversalID) = False Then
                        ' Charges with a positive open amount go into the per-posting-code
                        ' buckets. Credits with a negative open amount add to the unapplied
                        ' payment total. Zero amounts add nothing to either.
                        If art.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge And amt > 0 Then
                            Me.AddToPCBuckets(ar, art)
                        ElseIf art.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Credit And amt < 0 Then
                            up += amt
                        ElseIf amt = 0 Then
                            'Do Nothing
                        End If
                        pcSum += amt
                    End If
                End If
            Next

            If ar.Count > 0 Then
                For Each box As Common_Objects.ListItem In ar
                    ' One line per bucket, built from the item's Text and its Tag total formatted
                    ' as dollars, with a blank line after the group.
                    pcTotals = pcTotals + box.Text + ":  " & Functions.FormatCurrency(xNullFunctions.decNull(box.Tag, 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & vbCrLf
                Next
                pcTotals += vbCrLf
            End If

            ' The unapplied total only ever accumulates negative amounts, so it is reported only
            ' when it is below zero.
            If up < 0 Then
                pcTotals += vbCrLf & "Unapplied Payment Amount:  " & Functions.FormatCurrency(up, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            End If

            ' pcTotals serves only to check whether there is anything to show. The dialog itself
            ' receives the bucket list and the unapplied total.
            If pcTotals <> "" Then
                Dim pcps As frmShowPCBreakdown
                ' The address starts with Address1. Unit number, Address2, city and state are each
                ' added after a comma only when non-empty, and the zip follows two spaces. Country
                ' is added unless it is empty or equals usa in any letter case.
                pcps = New frmShowPCBreakdown(ar, up, mClientName) With {
                    .OwnerName = mCurUnitAccount.PrimaryContact.DisplayName,
                    .UnitAddress = mCurUnitAccount.Unit.Address1 & IIf(mCurUnitAccount.Unit.UnitNumber <> "",
                    ", " & mCurUnitAccount.Unit.UnitNumber, "") & IIf(mCurUnitAccount.Unit.Address2 <> "",
                    ", " & mCurUnitAccount.Unit.Address2, "") & IIf(mCurUnitAccount.Unit.City <> "",
                    ", " & mCurUnitAccount.Unit.City, "") & IIf(mCurUnitAccount.Unit.State <> "",
                    ", " & mCurUnitAccount.Unit.State, "") & IIf(mCurUnitAccount.Unit.Zip <> "",
                    "  " & mCurUnitAccount.Unit.Zip, "") & IIf(mCurUnitAccount.Unit.Country <> "" And mCurUnitAccount.Unit.Country.ToLower <> "usa",
                    ", " & mCurUnitAccount.Unit.Country, ""),
                    .AccountNumber = mCurUnitAccount.AccountNumber,
                    .TransactionAccount = mCurUnitTransactionAccount.TAcctName
                }
                pcps.ShowDialog()
            Else
                MsgBox("There are no outstanding charges or unapplied payments.", MsgBoxStyle.Exclamation, "Breakdown By Posting Codes")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbApplyPayments_Click(sender As Object, e As EventArgs) Handles tsbApplyPayments.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "AR.Apply Payments",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The wait cursor is set, and DoEvents lets it repaint before the blocking payment run
            ' starts.
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            Dim arAuto As ARAutomation

            arAuto = New ARAutomation(SharedObjects.Globals.gUsr)

            Dim rtrn As Boolean
            Dim sRtrn As String
            Dim buCount As Integer

            sRtrn = ""
            buCount = 0
            ' Applies payments for this unit account only. It uses the client's last monthly
            ' closing date and its run-through-today setting. On a False return, the message
            ' placed in sRtrn is shown.
            rtrn = arAuto.RunAutoApplicationOfPaymentByUnitAccounts(mCurUnitAccount.ID, mCurUnitAccount.ClientID, SharedObjects.Globals.CCSettings.GetLastClosingDate(mCurUnitAccount.ClientID, AlmeVo.Enums.ClosingTypes.Monthly), buCount, Nothing, Globals.DT, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(mCurUnitAccount.ClientID), sRtrn)
            If rtrn Then
            Else
                MsgBox(sRtrn, MsgBoxStyle.Exclamation, gBrandName)
            End If

            ' Reloads whether or not the run succeeded, so any partial application is still
            ' reflected.
            ReloadThisTransactionAccount()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Resetting the cursor in Finally restores it even when the payment run throws.
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Apply Payments")
        End Try
    End Sub

    Private Sub tsbNotationColumn_Click(sender As Object, e As EventArgs) Handles tsbNotationColumn.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The column's visibility follows the toggle's pressed state. The caption is then
            ' chosen from colText.Visible, read after that change, so it tracks the toggle only
            ' when colText is the Notation column.
            gvmain.Columns("Notation").Visible = tsbNotationColumn.Down
            If colText.Visible Then
                tsbNotationColumn.Caption = "Hide Notation Column"
            Else
                tsbNotationColumn.Caption = "Show Notation Column"
            End If
            SaveSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbOpenChargeReport_Click(sender As Object, e As EventArgs) Handles tsbOpenChargeReport.ItemClick
        LoggingService.MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod(),
        "Shared.Transaction Account Ledger",
        {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim crdo As New frmOpenChargeReportOptions()
            Dim rptCTO As String
            Dim OCRAddy1 As String
            Dim OCRAddy2 As String
            Dim OCRUnitNum As String
            Dim OCRCityStateZip As String
            Dim PCAddy1 As String
            Dim PCAddy2 As String
            Dim PCUnitNum As String
            Dim PCCityStateZip As String
            Dim TAStr As String

            rptCTO = ""
            OCRAddy1 = ""
            OCRAddy2 = ""
            OCRUnitNum = ""
            OCRCityStateZip = ""
            PCAddy1 = ""
            PCAddy2 = ""
            PCUnitNum = ""
            PCCityStateZip = ""
            TAStr = ""

            If Not mCurUnitAccount.Unit Is Nothing Then
                With mCurUnitAccount.Unit
                    If .Address1 <> "" Then OCRAddy1 = .Address1
                    If .Address2 <> "" Then OCRAddy2 = .Address2
                    ' A unit number of "0" is treated the same as no unit number.
                    If .UnitNumber <> "" And .UnitNumber <> "0" Then OCRUnitNum = .UnitNumber
                    ' The comma appears only when both city and state are present. City C, state S
                    ' and zip Z give "C, S  Z", and with no city this becomes "S  Z". The two
                    ' spaces before the zip are always added.
                    OCRCityStateZip = .City & IIf((.City <> "" And .State <> ""), ", ", "") & .State & "  " & .Zip
                End With
            End If

            If Not mPriContact Is Nothing Then
                With mPriContact
                    If .DisplayName <> "" Then rptCTO = .DisplayName
                    PCAddy1 = .Address1
                    PCAddy2 = .Address2
                    PCUnitNum = .UnitNumber
                    PCCityStateZip = .City & IIf((.City <> "" And .State <> ""), ", ", "") & .State & "  " & .ZipCode
                End With
            End If

            ' The account name comes from column 0 of the selected row when the account grid is
            ' visible. If the grid is visible but nothing is selected, the name stays empty.
            If dgTAccts.Visible Then
                If dgTAccts.SelectedRows.Count > 0 Then TAStr = CStr(dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 0))
            Else
                TAStr = TAcctName
            End If

            ' Layout is suspended while SourceDT gains and loses its temporary column. The Finally
            ' below resumes layout and removes the column on every path.
            dgMain.SuspendLayout()
            Try

                'Hide rows of the grid that we dont want to show in the report
                If SourceDT.Columns.Contains("Hidden") = False Then
                    ' A temporary Hidden flag marks each row for the report to exclude. New rows
                    ' default to not hidden.
                    SourceDT.Columns.Add("Hidden", GetType(Boolean))
                    SourceDT.Columns("Hidden").DefaultValue = False
                End If

                For Each art As Common_Objects.ARTransaction In ARTCollection
                    Dim HideTransaction As Boolean = False
                    Dim Amount As Decimal = 0

                    ' Open amount is the amount minus what has been applied, with the sign
                    ' following the amount. Adding back the negated amount for reversals leaves
                    ' only the applied part. For example, 100 with 30 applied gives 70, or -30 if
                    ' reversed. -50 with 20 applied gives -30, or 20 if reversed.
                    If art.Amount > 0 Then
                        If art.Reversed = True Or art.ReversalID > 0 Then
                            Amount = art.Amount - art.AppliedAmount + (art.Amount * -1)
                        Else
                            Amount = art.Amount - art.AppliedAmount
                        End If
                    Else
                        If art.Reversed Or art.ReversalID Then
                            Amount = art.Amount + art.AppliedAmount + (art.Amount * -1)
                        Else
                            Amount = art.Amount + art.AppliedAmount
                        End If
                    End If

                    ' Reversal rows are hidden unless the transaction or the toolbar toggle asks
                    ' to show reversals. Only rows outside that case are hidden for a zero open
                    ' amount, so a reversal that is shown appears even when its amount is zero.
                    If (art.Reversed = True Or art.ReversalID > 0) And art.ShowReversal = False And tsbShowReversals.Down = False Then 'We are a reversed transaction and we are hiding them 
                        HideTransaction = True
                    Else
                        If CType(Amount, Double) = 0 Then HideTransaction = True
                    End If

                    ' The flag is written to the SourceDT row found by the transaction's position
                    ' in ARTCollection.
                    SourceDT.Rows(ARTCollection.IndexOf(art))("Hidden") = HideTransaction
                Next
                Dim errStr As String = ""

                ' The report is built from the dgMain grid, so the Hidden column must already be
                ' filled in at this point. Report date is today, and the address and account
                ' strings gathered above fill the header.
                Dim chgHist As New TransactionHistoryReport(
                     New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr),
                        Me.dgMain, -1, Date.Today, "Homeowner Transaction History", OCRUnitNum, rptCTO, OCRAddy1, OCRAddy2,
                    PCAddy1, PCAddy2, PCUnitNum, PCCityStateZip, OCRCityStateZip, TAStr, mClientName, "")

                ' On failure the message left in errStr is shown, and no viewer opens.
                If chgHist.RunHTMLReport(errStr) = False Then
                    MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    ' The column is removed as soon as the report has been generated. The Contains
                    ' check in the Finally then keeps it from being removed twice.
                    If SourceDT.Columns.Contains("Hidden") Then SourceDT.Columns.Remove("Hidden")

                    Dim str As String = chgHist.ReportHTML

                    ' Without an SRV instance the shared viewer helper is used. Otherwise a report
                    ' viewer form is opened modally.
                    If ReportGenUtility.Functions.SRV Is Nothing Then
                        ReportGenUtility.Functions.ShowReportViewer(chgHist, False)
                    Else
                        Dim rptV As Reports.frmReportViewer
                        rptV = New Reports.frmReportViewer(chgHist, False)
                        rptV.ShowDialog()
                    End If

                End If
            Finally
                ' Removing the column here also covers a failed report and any exception thrown
                ' while building it, so the grid's table returns to its usual columns.
                If SourceDT.Columns.Contains("Hidden") Then SourceDT.Columns.Remove("Hidden")
                dgMain.ResumeLayout()
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
