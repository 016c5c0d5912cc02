' Drives the account ledger form's toolbar: it enables buttons from the grid selection and the
' read-only flag, forwards toolbar clicks to the matching menu items, and builds a statement PDF
' for the current transaction account. Every handler here uses the same timing pattern: log entry,
' start a stopwatch, log and rethrow any fault, and log the elapsed time in Finally. The statement
' preview reads bank, coupon and statement-detail data through DT.SelectFill and asks for dates in
' a dialog. It then prints statements only for detail rows whose contact is the primary contact,
' and opens the resulting file.
Imports Caliber
Imports System.ComponentModel
Imports System.Reflection
Imports APClasses
Imports Telmevia.Base
Imports APApplicationLayer
Imports Telmevia.AP.BLL
Imports AlmeVo
Imports SharedObjects

Namespace Global.Caliber
Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    ' Handle the selection change for the ART grid
    Private Sub dgMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvmain.SelectionChanged
        ' Entry is logged before the stopwatch starts. The Finally block logs the elapsed time
        ' even when the handler throws, and the Catch logs the fault before rethrowing it so the
        ' caller still sees it.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Enable based on readonly status or contextual need
            tsbNew.Enabled = 1 And Not bReadOnly
            tsbRefund.Enabled = 1 And Not bReadOnly

            ' Enable based on current selection
            tsbView.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
            tsbEdit.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
            tsbReverse.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly

            ' Disable Reverse and Edit if the selected entry is reversed
            If gvmain.SelectedRowsCount > 0 AndAlso gvmain.IsDataRow(gvmain.GetSelectedRows(0)) Then

                ' Only the first selected row decides Edit and Reverse. Its row handle is mapped
                ' to its data source index in ARTCollection.
                Dim t As Common_Objects.ARTransaction = ARTCollection(gvmain.GetDataSourceRowIndex(gvmain.GetSelectedRows(0)))


                If t.Reversed = True Then
                    tsbReverse.Enabled = False
                    tsbEdit.Enabled = False
                End If

                ' An entry that carries a ReversalID is also locked, even when Reversed is False.
                ' Either condition alone disables both Edit and Reverse.
                If t.ReversalID > 0 Then
                    tsbReverse.Enabled = False
                    tsbEdit.Enabled = False
                End If
            End If

            ' Update Description Panel
            Me.Invalidate(lRect)
            Me.Invalidate(rRect)
            Me.Update()

            ' Update Toolbar Panel
            pnlLeft.Invalidate()
            pnlLeft.Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' The toolbar button has no logic of its own. It raises the menu item's click, so the
            ' toolbar and the menu always run the same action.
            ViewDetailsToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Same forwarding as View: the menu item's click handler does the work.
            AddNewEntryToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Runs the menu item's action even if Edit was enabled for a reversed entry before a
            ' selection change updated it. Enabling is only refreshed in SelectionChanged.
            EditEntryToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbReverse_Click(sender As Object, e As EventArgs) Handles tsbReverse.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Forwards to the reverse menu item, so any checks beyond button enabling happen
            ' there.
            ReverseEntryToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbRefund_Click(sender As Object, e As EventArgs) Handles tsbRefund.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Refund ignores the selection. Its button is enabled whenever the form is not
            ' read-only.
            RefundToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbPreviewStatement_Click(sender As Object, e As EventArgs) Handles tsbPreviewStatement.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try reports errors to the user and swallows them. The outer Catch sees
            ' only exceptions thrown by the inner Catch itself. An Exit Sub anywhere still runs
            ' the outer Finally, so the time is always logged.
            Try

                Dim statement As Statements = New Statements
                Dim BankDS, CouponDS As DataSet
                Dim AcctID As Integer
                Dim TmpMsg As String
                Dim Qry As String

                'Load Clients Default Bank
                'Loading all Bank information for the current Client
                BankDS = New DataSet
                ' The client ID, not the unit account ID, selects the bank and coupon settings.
                ' The unit account ID is used later for statement details.
                AcctID = mCurUnitAccount.ClientID
                TmpMsg = ""
                Qry = ""
                If Not DT.SelectFill("EXEC [LoadBankForClientStatement] " & xNullFunctions.iNull(AcctID, 1, True), "Bank", BankDS, TmpMsg) Then
                    MsgBox(TmpMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                Dim Bnk As Common_Objects.Bank = Nothing
                ' Each row overwrites Bnk, so the last row wins. The object is used only to prove
                ' that at least one bank row came back.
                For Each R As DataRow In BankDS.Tables("Bank").Rows
                    Bnk = New Common_Objects.Bank(R)
                Next
                If Bnk Is Nothing Then
                    MsgBox("There is no properly configured bank account for use for statements for this client.  Process cannot continue.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                ' Using disposes the date dialog on every exit path, including Cancel and the
                ' early Exit Sub calls below.
                Using StatementDateSetupFrm As frmSelStatementDates = New frmSelStatementDates(Date.Today, True, False)
                If StatementDateSetupFrm.ShowDialog() = DialogResult.Cancel Then Exit Sub

                CouponDS = New DataSet
                If Not DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(AcctID, 1, True), "CCS", CouponDS, TmpMsg) Then
                    MsgBox(TmpMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                Dim LateFee As Decimal = 0
                Dim LateFeePerc As Decimal = 0
                Dim LateDays As Integer = 0
                Dim PrintAsInvoices As Boolean = False
                Dim IncludeCoupons As Boolean = StatementDateSetupFrm.IncludeCoupon
                ' Only the last coupon-settings row counts. With no rows, all three values stay 0.
                For Each RR As DataRow In CouponDS.Tables("CCS").Rows
                    LateFee = xNullFunctions.decNull(RR("StatementLateFee"), 0, True, Nothing)
                    LateFeePerc = xNullFunctions.decNull(RR("StatementLateFeePercentage"), 0, True, Nothing)
                    LateDays = xNullFunctions.iNull(RR("StatementLateDays"), 0, True)
                Next
                ' LateDays = 0 triggers the management defaults for all three values, overwriting
                ' any fee read from the row. For example, a row with fee 25 and 0 days ends up
                ' with the default fee, default days and default percentage.
                If LateDays = 0 Then
                    LateFee = gMgmtCO.DefaultStatementFixedLateFee
                    LateDays = gMgmtCO.DefaultStatementLateDay
                    LateFeePerc = gMgmtCO.DefaultStatementPercentageLateFee
                End If

                PrintAsInvoices = StatementDateSetupFrm.PrintAsInvoices

                ' DoEvents lets the wait cursor paint before the long statement work. Every later
                ' exit path resets it to Default.
                Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The file name is chosen up front. The same name is passed to
                ' PrintIndividualStatement and later opened with Process.Start.
                Dim tFileName As String = statement.GetNextFileName(PrintAsInvoices)

                Dim EmailList As New ArrayList
                Dim TAcctIDList As New ArrayList
                ' The list holds only the current transaction account, so the statement covers
                ' just this one.
                TAcctIDList.Add(mCurUnitTransactionAccount.TAcctID)

                Dim BuildingDay As DataSet = Nothing
                Dim DS As DataSet = New DataSet
                ' Details are loaded for the whole unit account and then filtered by TAcctID in
                ' the loop below.
                Qry = "EXEC GetStatementDetails " & xNullFunctions.iNull(mCurUnitAccount.ID, 1, True)
                If Not DT.SelectFill(Qry, "Data", DS, TmpMsg) Then
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox(TmpMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                Dim PriContactAddress As String = ""
                Dim UnitAddress As String = ""
                Dim PriCon As CommonClasses.Contact = mCurUnitAccount.PrimaryContact

                ' Builds the contact address as lines: an optional in-care-of line, Address1 with
                ' " # unit" when a unit number exists, an optional Address2 line, then "City,
                ' State Zip", with the comma left out when City is empty. IIf evaluates both
                ' branches, which is harmless here because they are plain strings.
                PriContactAddress = IIf(PriCon.InCareOf = "", "", PriCon.InCareOf & vbNewLine) & PriCon.Address1 & IIf(PriCon.UnitNumber = "", "", " # " & PriCon.UnitNumber) & vbNewLine & IIf(PriCon.Address2 = "", "", PriCon.Address2 & vbNewLine) & PriCon.City & IIf(PriCon.City = "", "", ", ") & PriCon.State & " " & PriCon.ZipCode
                ' The unit address uses the same layout, minus the in-care-of line.
                UnitAddress = mCurUnitAccount.Unit.Address1 & IIf(mCurUnitAccount.Unit.UnitNumber = "", "", " # " & mCurUnitAccount.Unit.UnitNumber) & vbNewLine & IIf(mCurUnitAccount.Unit.Address2 = "", "", mCurUnitAccount.Unit.Address2 & vbNewLine) & mCurUnitAccount.Unit.City & IIf(mCurUnitAccount.Unit.City = "", "", ", ") & mCurUnitAccount.Unit.State & " " & mCurUnitAccount.Unit.Zip

                For Each R As DataRow In DS.Tables("Data").Select("TAcctID = " & xNullFunctions.iNull(mCurUnitTransactionAccount.TAcctID, 1, True))
                    Dim Prt As Boolean = False

                    ' When mPriContact is Nothing, no row qualifies. The loop then prints nothing
                    ' and no message is shown.
                    If Not mPriContact Is Nothing Then
                        If xNullFunctions.iNull(R("ContactID"), 0, True) = mPriContact.ContactID Then
                            Prt = True
                        End If
                    End If

                    If Prt Then
                        ' The many positional flags and zeros are passed as constants. A False
                        ' result stops the whole preview and shows TmpMsg.
                        If Not statement.PrintIndividualStatement(GetClientCodeFromID(AcctID),
                                                              StatementDateSetupFrm.StatementBeginDate,
                                                              StatementDateSetupFrm.StatementEndDate,
                                                              StatementDateSetupFrm.StatementDueDate,
                                                              LateDays,
                                                              AcctID,
                                                              mCurUnitAccount.ID,
                                                              1,
                                                              IncludeCoupons,
                                                              0,
                                                              LateFee,
                                                              LateFeePerc,
                                                              New System.Collections.ArrayList,
                                                              AlmeVo.Enums.ObjectTypes.Account,
                                                              tFileName,
                                                              EmailList,
                                                              False,
                                                              True,
                                                              TAcctIDList,
                                                              False,
                                                              False,
                                                              True,
                                                              xNullFunctions.iNull(R("ContactID"), 0, True),
                                                              "",
                                                              False,
                                                              TmpMsg,
                                                              False,
                                                              PrintAsInvoices,
                                                              0, 0, False, False, False, StatementDateSetupFrm.CouponNote, PriContactAddress, UnitAddress, False, False, BuildingDay, False, False, "") Then
                            ' The cursor is restored before the message box, so the user is not
                            ' left with a wait cursor during the dialog.
                            Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(TmpMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                        Cursor = Cursors.Default
                        Application.DoEvents()

                        ' Each EmailList entry goes on its own line after whatever TmpMsg already
                        ' holds. TrimEnd with the CR and LF characters then removes the trailing
                        ' line break before display.
                        If EmailList.Count > 0 Then
                            For Each itm As String In EmailList
                                TmpMsg &= itm & vbNewLine
                            Next
                            TmpMsg = TmpMsg.TrimEnd(vbNewLine.ToCharArray())
                            MsgBox(TmpMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If

                        ' Each qualifying row finalizes and opens the PDF separately. More than
                        ' one matching row therefore repeats these steps with the same tFileName.
                        If statement.FinalizePDFDocPdfCopy Then
                            Try
                                ' Process.Start opens the file with its associated program. Any
                                ' failure to open it is ignored, and the statement still counts as
                                ' produced.
                                Process.Start(tFileName)
                            Catch ex As Exception

                            End Try
                        Else
                            ' A failed finalize ends the handler, so later matching rows are not
                            ' processed.
                            MsgBox("An error has occurred generating this statement.  Please contact Telmevia Software if this problem persists.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                    End If

                Next

                ' Resets the cursor for the case where the loop printed nothing. Otherwise it was
                ' already reset after printing.
                Cursor = Cursors.Default
                Application.DoEvents()
                End Using

            Catch ex As Exception
                ' Errors inside the inner block reset the cursor, are logged and are shown to
                ' the user.
                Cursor = Cursors.Default
                Application.DoEvents()
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try

        Catch ex As Exception
            ' Reached only when the inner Catch throws. The fault is logged and rethrown to the
            ' caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
End Class
End Namespace
