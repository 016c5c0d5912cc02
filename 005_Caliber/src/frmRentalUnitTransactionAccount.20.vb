' Part of the rental unit transaction ledger form: it wires the grid and toolbar buttons, and
' builds a statement PDF for the selected transaction account. Changing the grid selection enables
' or disables the toolbar buttons from the read-only flag and the state of the selected AR
' transaction. View, New, Edit, Reverse and Refund forward to matching menu items, so each action
' runs a single handler. The statement preview loads the client's bank and coupon settings and
' asks the user for dates. It then prints one statement per matching detail row for the primary
' contact and opens the finished file. Every handler is wrapped in the same timing logger: Enter
' at the start, Fault on an exception, and Log with the elapsed milliseconds in Finally.
Imports Caliber
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports AlmeVo
Imports Common_Objects
Imports [Shared]
Imports Telmevia.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns


Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm





    ''' <summary>
    ''' Runs on every selection change, so button state always follows the first selected row. The
    ''' repaint calls at the end refresh the areas drawn outside the grid.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvmain.SelectionChanged
        ' The logger receives the handler's MethodInfo, looked up by name and parameter types. If
        ' the method is renamed or its signature changes, the string and type array here and in
        ' the Fault and Log calls must change too, or GetMethod returns Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.Data.SelectionChangedEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Bitwise And with an Integer: Not bReadOnly converts to -1 (True) or 0 (False). So 1
            ' And -1 = 1, which is True, and 1 And 0 = 0, which is False. New and Refund are
            ' therefore enabled exactly when the form is not read-only, whatever the selection.
            tsbNew.Enabled = 1 And Not bReadOnly
            tsbRefund.Enabled = 1 And Not bReadOnly
            ' View, Edit and Reverse need at least one selected row and a writable form. The
            ' checks below can only turn Edit and Reverse off again, never on.
            tsbView.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
            tsbEdit.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
            tsbReverse.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly

            If gvmain.SelectedRowsCount > 0 Then
                ' The first selected row handle is used directly as the index into ARTCollection,
                ' so this relies on grid row handles lining up with the collection's order.
                Dim tmpARTran As Common_Objects.ARTransaction = CType(ARTCollection(gvmain.GetSelectedRows()(0)), Common_Objects.ARTransaction)
                ' An entry already marked reversed cannot be reversed again or edited, but it can
                ' still be viewed.
                If tmpARTran.Reversed Then
                    tsbReverse.Enabled = False
                    tsbEdit.Enabled = False
                End If

                ' A positive ReversalID marks an entry linked to a reversal, so it is locked the
                ' same way. Example: ReversalID = 57 leaves only View enabled among the row
                ' buttons.
                If tmpARTran.ReversalID > 0 Then
                    tsbReverse.Enabled = False
                    tsbEdit.Enabled = False
                End If
            End If

            ' Invalidate only marks lRect and rRect as dirty, and Update then paints them at once
            ' instead of waiting for the message loop.
            Invalidate(lRect)
            Invalidate(rRect)
            Update()

            ' The left panel is repainted separately, because invalidating the form's rectangles
            ' does not necessarily cover this child control.
            pnlLeft.Invalidate()
            pnlLeft.Update()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.Data.SelectionChangedEventArgs)}, Nothing), ex)
            ' Rethrows after logging, keeping the original stack trace. The Finally still records
            ' the elapsed time.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.Data.SelectionChangedEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbView_Click(sender As Object, e As System.EventArgs) Handles tsbView.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbView_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' PerformClick raises the menu item's Click event, so the toolbar and the menu share
            ' the viewing logic and its checks.
            ViewDetailsToolStripMenuItem.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbView_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbView_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbNew_Click(sender As Object, e As System.EventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbNew_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Delegates to the menu item, so adding an entry behaves the same from the toolbar and
            ' the menu.
            AddNewEntryToolStripMenuItem.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbNew_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbNew_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As System.EventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Editing runs through the menu item's handler. The selection handler above decides
            ' whether this button is even clickable.
            EditEntryToolStripMenuItem.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbReverse_Click(sender As Object, e As System.EventArgs) Handles tsbReverse.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbReverse_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Reversal goes through the menu item, and the same Reversed and ReversalID checks
            ' gate the button.
            ReverseEntryToolStripMenuItem.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbReverse_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbReverse_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbRefund_Click(sender As Object, e As System.EventArgs) Handles tsbRefund.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbRefund_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Refund is forwarded like the other actions, and its button does not depend on the
            ' selection.
            RefundToolStripMenuItem.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbRefund_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbRefund_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbPreviewStatement_Click(sender As Object, e As EventArgs) Handles tsbPreviewStatement.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbPreviewStatement_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        ' This inner Try catches every exception from the statement work and shows it to the user
        ' instead of propagating it. The outer Catch therefore only sees failures raised inside
        ' that inner handler.
        Try
            Try

                Dim tmpStatement As New Statements()
                Dim ds As New DataSet
                ' The client comes from the current unit account and is reused for the bank
                ' lookup, the coupon settings, the client code and the print call.
                Dim ClientID As Integer = mCurUnitAccount.ClientID
                Dim MessageToDisplay As String = ""
                Dim SQLString As String = ""
                ' A failed query shows the message filled in by SelectFill and stops before any
                ' dialog appears.
                If Not Globals.DT.SelectFill("EXEC [LoadBankForClientStatement] " & xNullFunctions.iNull(ClientID, 1, True), "Bank", ds, MessageToDisplay) Then
                    MsgBox(MessageToDisplay, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                Dim CurBank As Bank = Nothing
                ' With several bank rows, the last one wins. With none, CurBank stays Nothing and
                ' the next check stops the process.
                For Each drCurrentBank As DataRow In ds.Tables("Bank").Rows
                    CurBank = New Bank(drCurrentBank)
                Next
                If CurBank Is Nothing Then
                    MsgBox("There is no properly configured bank account for use for statements for this client.  Process cannot continue.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                ' The dialog defaults to today. Using disposes it on every exit path, including
                ' the Exit Sub calls inside the block.
                Using dlg As New SharedObjects.frmSelStatementDates(Today, True, False)
                If dlg.ShowDialog = DialogResult.Cancel Then Exit Sub

                Dim ds1 As New DataSet
                If Not Globals.DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(ClientID, 1, True), "CCS", ds1, MessageToDisplay) Then
                    MsgBox(MessageToDisplay, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                Dim LateFee As Decimal = 0D
                Dim LateFeePercentage As Decimal = 0D
                Dim totalDaysLate As Integer = 0
                Dim DoEstimateMilage As Boolean = False
                Dim IncludeCoupon As Boolean = dlg.IncludeCoupon
                ' If there are several settings rows, the last row's values are kept. A missing or
                ' null value becomes 0.
                For Each nr As DataRow In ds1.Tables("CCS").Rows
                    LateFee = xNullFunctions.decNull(nr("StatementLateFee"), 0, True, Nothing)
                    LateFeePercentage = xNullFunctions.decNull(nr("StatementLateFeePercentage"), 0, True, Nothing)
                    totalDaysLate = xNullFunctions.iNull(nr("StatementLateDays"), 0, True)
                Next
                ' The fallback hinges only on the late-day count. Example: a row with fee 25 and 0
                ' late days still replaces all three values with the management defaults, so the
                ' client's fee of 25 is dropped.
                If totalDaysLate = 0 Then
                    LateFee = gMgmtCO.DefaultStatementFixedLateFee
                    totalDaysLate = gMgmtCO.DefaultStatementLateDay
                    LateFeePercentage = gMgmtCO.DefaultStatementPercentageLateFee
                End If

                'check if we are printing as invoices
                DoEstimateMilage = dlg.PrintAsInvoices
                ' DoEvents lets the wait cursor appear before the long-running print starts.
                Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The file name is chosen before printing and depends on the invoice flag. The
                ' same name is later finalized and opened.
                Dim NextFileName As String = tmpStatement.GetNextFileName(DoEstimateMilage)
                Dim warnings As New ArrayList()

                ' Only the currently selected transaction account is passed to the printer, even
                ' though the details query returns rows for the whole unit account.
                Dim tmpTAcctIDs As New ArrayList
                'We will want to print the selected statement really.
                tmpTAcctIDs.Add(mCurUnitTransactionAccount.TAcctID)

                Dim resultDataSet As DataSet = Nothing
                Dim tmpAllTAcctIDs As New DataSet
                ' Loads statement details for the unit account. The rows are then filtered to the
                ' selected TAcctID below.
                SQLString = "EXEC GetStatementDetails " & xNullFunctions.iNull(mCurUnitAccount.ID, 1, True)
                If Globals.DT.SelectFill(SQLString, "Data", tmpAllTAcctIDs, MessageToDisplay) Then

                    Dim tmpAccountAddress As String = ""

                    Dim tmpInCareOfAddress As String = ""
                    Dim tmpPriConIF As CommonClasses.Contact = mCurUnitAccount.PrimaryContact
                    ' Blank parts are skipped. Example: no in-care-of line, Address1 "12 Elm",
                    ' unit "3", no Address2, City "Austin", State "TX", Zip "78701" gives "12 Elm
                    ' # 3" CRLF "Austin, TX 78701". An empty city also drops the comma.
                    tmpInCareOfAddress = IIf(tmpPriConIF.InCareOf = "", "", tmpPriConIF.InCareOf & vbCrLf) & tmpPriConIF.Address1 & IIf(tmpPriConIF.UnitNumber = "", "", " # " & tmpPriConIF.UnitNumber) & vbCrLf & IIf(tmpPriConIF.Address2 = "", "", tmpPriConIF.Address2 & vbCrLf) & tmpPriConIF.City & IIf(tmpPriConIF.City = "", "", ", ") & tmpPriConIF.State & " " & tmpPriConIF.ZipCode

                    ' Builds the rental unit's own address in the same format, without an
                    ' in-care-of line, for the statement body.
                    tmpAccountAddress = mCurUnitAccount.Unit.Address1 & IIf(mCurUnitAccount.Unit.UnitNumber = "", "", " # " & mCurUnitAccount.Unit.UnitNumber) & vbCrLf & IIf(mCurUnitAccount.Unit.Address2 = "", "", mCurUnitAccount.Unit.Address2 & vbCrLf) & mCurUnitAccount.Unit.City & IIf(mCurUnitAccount.Unit.City = "", "", ", ") & mCurUnitAccount.Unit.State & " " & mCurUnitAccount.Unit.Zip

                    ' DataTable.Select with a filter expression returns only the detail rows for
                    ' the selected transaction account. It can return none.
                    Dim tmpDRArray() As DataRow = tmpAllTAcctIDs.Tables("Data").Select("TAcctID = " & xNullFunctions.iNull(mCurUnitTransactionAccount.TAcctID, 1, True))
                    For Each tmpDR As DataRow In tmpDRArray
                        ' A row prints only when its ContactID equals the primary contact's. If
                        ' mPriContact is Nothing or no row matches, the loop prints nothing and
                        ' shows no message.
                        Dim printRowContact As Boolean = False
                        If mPriContact IsNot Nothing Then
                            If xNullFunctions.iNull(tmpDR("ContactID"), 0, True) = mPriContact.ContactID Then
                                printRowContact = True
                            End If
                        End If
                        If (printRowContact) Then
                            ' The many positional arguments must stay in the order
                            ' PrintIndividualStatement expects. A False result means
                            ' MessageToDisplay holds the reason, so the cursor is restored and the
                            ' method ends.
                            If Not tmpStatement.PrintIndividualStatement(SharedObjects.Globals.GetClientCodeFromID(ClientID), dlg.StatementBeginDate, dlg.StatementEndDate, dlg.StatementDueDate, totalDaysLate, ClientID, mCurUnitAccount.ID, 1, IncludeCoupon, 0, LateFee, LateFeePercentage, New ArrayList(), ObjectTypes.ARType_Unit_Hidden, NextFileName, warnings, False, True, tmpTAcctIDs, False, False, True, xNullFunctions.iNull(tmpDR("ContactID"), 0, True), "", False, MessageToDisplay, False, DoEstimateMilage, 0D, 0D, False, False, False, dlg.CouponNote, tmpInCareOfAddress, tmpAccountAddress, False, False, resultDataSet, False, False, "") Then
                                Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox(MessageToDisplay, MsgBoxStyle.Exclamation, gBrandName)
                                Exit Sub
                            End If

                            Cursor = Cursors.Default
                            Application.DoEvents()
                            ' Warnings are added as lines to MessageToDisplay. TrimEnd then
                            ' removes the trailing CR and LF characters, so the box does not end
                            ' with a blank line.
                            If warnings.Count > 0 Then
                                For Each tmpWarning As String In warnings
                                    MessageToDisplay = MessageToDisplay & tmpWarning & vbCrLf
                                Next
                                MessageToDisplay = MessageToDisplay.TrimEnd(vbCrLf.ToCharArray())
                                MsgBox(MessageToDisplay, MsgBoxStyle.Exclamation, gBrandName)
                            End If

                            ' The PDF must be finalized before it is opened. Process.Start opens
                            ' the file with its associated viewer, and any failure to launch is
                            ' ignored.
                            If tmpStatement.FinalizePDFDocPdfCopy() Then
                                Try
                                    System.Diagnostics.Process.Start(NextFileName)
                                Catch ex As Exception
                                End Try
                            Else
                                ' Finalization failed, so the loop stops without trying further
                                ' rows.
                                MsgBox("An error has occurred generating this statement.  Please contact Telmevia Software if this problem persists.", MsgBoxStyle.Information, gBrandName)
                                Exit Sub
                            End If
                        End If
                    Next
                    ' Restores the cursor after the loop. This also covers the case where no row
                    ' matched and nothing was printed.
                    Cursor = Cursors.Default
                    Application.DoEvents()
                Else
                    ' Reached when the details query fails. The cursor is reset before the
                    ' SelectFill message is shown.
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox(MessageToDisplay, MsgBoxStyle.Exclamation, gBrandName)
                End If
                End Using
            Catch ex As Exception
                ' Any exception from the statement work ends here. The cursor is restored, the
                ' error is logged and the user is shown its message.
                Cursor = Cursors.Default
                ' DoEvents processes the cursor change before the modal message box blocks.
                Application.DoEvents()
                LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbPreviewStatement_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try

        Catch ex As Exception
            ' Only reached when the inner handler itself throws, for example in logging or the
            ' message box. The exception is logged again and rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbPreviewStatement_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            ' Runs on every exit, including each Exit Sub above, so the elapsed time is always
            ' logged.
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("tsbPreviewStatement_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
