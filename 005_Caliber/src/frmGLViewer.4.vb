' Handles the GL viewer's toolbar and context-menu actions for the selected ledger entry:
' reversing it, copying its detail lines into a new journal entry, and editing its descriptions.
' Reversal reads the original posting date from the selected main-grid row and asks for a reversal
' date. It then checks period closing and posting-day limits and builds one opposite-sided entry
' per detail row, posting them under a transaction confirmation token held in mTokenID.
' Description edits are written to the row's bound DataRow, the grid cells and the database before
' the details reload. Menu items delegate to the toolbar handlers and mirror their enabled state,
' and every handler wraps its body in the same timing and fault logging, rethrowing any exception.
Imports Common_Objects
Imports CaliberData
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports CaliberPrinting
Imports AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Reverses the selected GL entry: each detail row with a positive debit or credit becomes an
    ''' entry on the opposite side for the same amount, dated on the user's chosen day, and the
    ''' transaction list is reloaded afterwards. Declining any prompt, or finding the token already
    ''' used, exits before anything is posted.
    ''' </summary>
    Private Sub tsbReverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbiReverse.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            If dgMainGL.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to reverse this GL entry?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Reversal") = MsgBoxResult.Yes Then
                    ' Starts as today but is overwritten by the dialog's date before any use.
                    Dim iDate As Date = Today
                    Using fSelectDate As New SharedObjects.frmSelectDate
                    fSelectDate.SelectedDate = Today
                    Dim glDate As Date
                    Try
                        ' Truncated to midnight so the comparison with the chosen date is by whole
                        ' day. If the cell is empty or not a date the exception is swallowed and
                        ' glDate keeps Date's default (MinValue), so the earlier-than-original
                        ' check below can never block.
                        glDate = CDate(dgMainGL.GetCellValue(dgMainGL.SelectedRows(0), colPostingDate.Index))
                        glDate = New Date(glDate.Year, glDate.Month, glDate.Day, 0, 0, 0)
                    Catch ex As Exception

                    End Try
                    If fSelectDate.ShowDialog = Windows.Forms.DialogResult.OK Then

                        iDate = fSelectDate.SelectedDate
                        ' Example: an original posting on day 10 with a chosen reversal on day 9
                        ' is rejected; day 10 or later passes.
                        If iDate < glDate Then
                            MsgBox("You cannot select a reversal date prior to the original posting date.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If

                        ' When the month-end period containing iDate is closed for this client,
                        ' ClosedPeriodMsgBox decides whether to go on; a False return cancels the
                        ' reversal.
                        If SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mCurClient.ClientID, AlmeVo.Enums.ClosingTypes.MonthEnd, iDate) = False Then
                            If SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then
                                MsgBox("Transaction was canceled.", MsgBoxStyle.Information, gBrandName)
                                Exit Sub
                            End If
                        End If


                        'PostingLimitDays
                        If gMgmtCO.PostingLimitDays > 0 Then
                            'check to see if ddate is more then lim days past today
                            Dim msg As String

                            ' Rebuilt from year, month and day so any time part of the selected
                            ' date is dropped before counting days.
                            Dim iDateTemp As Date = New Date(fSelectDate.SelectedDate.Year, fSelectDate.SelectedDate.Month, fSelectDate.SelectedDate.Day)
                            ' iDaysCalc is positive for future dates, iDaysCalcNeg is positive for
                            ' past dates, and iDaysCalcOrigDate is the distance from the original
                            ' posting. With a limit of 30: a date 40 days ahead gives iDaysCalc
                            ' 40, first message; a date 10 days back when the original was 50 days
                            ' back gives iDaysCalcOrigDate 40, second message; a date 45 days back
                            ' with the original 50 days back gives iDaysCalcOrigDate 5 but
                            ' iDaysCalcNeg 45, third message.
                            Dim iDaysCalc As Long = DateDiff(DateInterval.Day, Today, iDateTemp)
                            Dim iDaysCalcNeg As Long = DateDiff(DateInterval.Day, iDateTemp, Today)
                            Dim iDaysCalcOrigDate As Long = DateDiff(DateInterval.Day, glDate, iDateTemp)
                            ' No limit check is made when the reversal falls on the original
                            ' posting date, however far that date is from today.
                            If iDateTemp <> glDate Then
                                Dim ask As Boolean = False
                                msg = ""
                                ' Only the first matching condition sets the message, so this
                                ' order decides which limit the user is told about.
                                If iDaysCalc > gMgmtCO.PostingLimitDays Then
                                    ask = True
                                    msg = "You are attempting to post GL entries to a date that is beyond the specified limit of " & gMgmtCO.PostingLimitDays.ToString & " days from today. Do you wish to continue posting these entries with a posting date of " & iDateTemp.ToShortDateString & "?"
                                ElseIf iDaysCalcOrigDate > gMgmtCO.PostingLimitDays Then
                                    'chk to see if within original posting date limit days
                                    ask = True
                                    msg = "You are attempting to post GL entries to a date that is beyond the specified limit of " & gMgmtCO.PostingLimitDays.ToString & " days from " & glDate.ToShortDateString & ". Do you wish To Continue posting these entries With a posting Date Of " & iDateTemp.ToShortDateString & "?"
                                ElseIf Math.Abs(iDaysCalcNeg) > gMgmtCO.PostingLimitDays Then
                                    ask = True
                                    msg = "You are attempting to post GL entries to a date that is beyond the specified limit of " & gMgmtCO.PostingLimitDays.ToString & " days before today. Do you wish to continue posting these entries with a posting date of " & iDateTemp.ToShortDateString & "?"
                                End If
                                If ask Then
                                    If Windows.Forms.MessageBox.Show(msg, "Posting Day Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                                        MsgBox("Reversal cancelled by user.", MsgBoxStyle.Information, gBrandName)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If


                        Dim action As String = ""
                        Dim wasCompleted As Boolean = False
                        Dim allGLEntries As New ArrayList
                        'get a transaction confirmation token, or make sure the current one was not used yet
                        If mTokenID = 0 Then
                            ' With no token held, a new one is fetched into mTokenID; action
                            ' receives the call's status text.
                            sSQL = "EXEC GetTransactionConfirmationToken"
                            DT.SelectScalarInteger(sSQL, mTokenID, action)
                        Else
                            ' A held token is reused from an earlier attempt, so it is first
                            ' checked for completion to stop the same reversal being written
                            ' twice.
                            sSQL = "EXEC GetTransactionConfirmationTokenFromID " & iNull(mTokenID, 1, True)
                            DT.SelectScalarInteger(sSQL, wasCompleted, action)
                            If wasCompleted Then
                                MsgBox("This transaction has already been written to the database.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Transaction Already Completed")
                                Exit Sub
                            End If
                        End If
                        ' Walks the detail grid, not the main grid; rows with zero on both sides
                        ' are skipped.
                        For i As Integer = 0 To dgDetails.AllRows.Count - 1
                            Dim GL As New GeneralLedgerEntry

                            Dim dRow As DataGridViewRow = dgDetails.AllRows(i)

                            ' Debit is tested first, so a row with both sides positive only has
                            ' its debit reversed, as a credit.
                            If decNull(dgDetails.GetCellValue(dRow, colDebit.Index), 0, True, Nothing) > 0 Or decNull(dgDetails.GetCellValue(dRow, colCredit.Index), 0, True, Nothing) > 0 Then
                                With GL
                                    'debit was > 0 so reverse it and credit this
                                    If decNull(dgDetails.GetCellValue(dRow, colDebit.Index), 0, True, Nothing) > 0 Then
                                        .Debit = False
                                        .Amount = decNull(dgDetails.GetCellValue(dRow, colDebit.Index), 0, True, Nothing)
                                    Else
                                        'debit is not greater than zero, so credit was, and we are going to debit this amount in the reversal
                                        .Debit = True
                                        .Amount = decNull(dgDetails.GetCellValue(dRow, colCredit.Index), 0, True, Nothing)
                                    End If
                                    .ClientID = mCurClient.ClientID
                                    .Description = "REVERSAL - [" & dgDetails.GetCellValue(dRow, colDescription.Index) & "]"
                                    .PostingDate = iDate
                                    .Source = GeneralLedgerEntry.GLSources.Reversal
                                    ' Every entry carries the same mTokenID, tying the whole
                                    ' reversal to one transaction.
                                    .TransactionID = mTokenID
                                    ' Account and cost center come from the DataRow stored in the
                                    ' grid row's Tag; a Tag that is not a DataRow, or a null
                                    ' column, throws here before anything is posted.
                                    .AccountID = CInt(CType(dgDetails.AllRows(i).Tag, DataRow)("AccountID"))
                                    .CostCenterID = CInt(CType(dgDetails.AllRows(i).Tag, DataRow)("CostCenterID"))

                                End With
                                allGLEntries.Add(GL)
                            End If
                        Next

                        'post these to the GL

                        Dim ok As Boolean = DT.PostGLEntries(allGLEntries, action)
                        ' mTokenID is cleared only after both posting and confirmation succeed;
                        ' otherwise it is kept, so a retry goes through the completed-token check
                        ' instead of fetching a fresh token.
                        If ok Then
                            'write the reversal to the system

                            If Not DT.ValidateAndConfirmToken(mTokenID, False, action) Then
                                ' Leaves without reloading the transactions when the token cannot
                                ' be confirmed.
                                Exit Sub
                            End If
                            mTokenID = 0

                        End If

                        'then reload the items
                        LoadTransactions()

                    End If
                    End Using
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            ' Rethrown after logging, so callers such as the context-menu handler log the fault as
            ' well.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Opens a new journal entry form filled from the current detail rows' DataRows, dated today,
    ''' for the user to edit and post. The button is disabled for the duration and re-enabled in
    ''' Finally, which also runs on the early Exit Sub.
    ''' </summary>
    Private Sub tsbCopyToJE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbiCopyToJE.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            bbiCopyToJE.Enabled = False
            'when users click the copy to je button, we need to send the "details" of what we just did...

            Using fJEnew As New frmJournalEntryDX(mCurClient.ClientID, True, False, False)
            ' Set before LoadForm, which runs before the detail rows are handed over.
            fJEnew.LoadingFromJE = True
            Me.Cursor = Cursors.WaitCursor
            fJEnew.LoadForm()
            Dim ALNewEntries As New ArrayList
            For Each dRow As DataGridViewRow In dgDetails.AllRows
                ALNewEntries.Add(dRow.Tag)
            Next

            Dim m_result As String = ""
            ' On failure m_result holds the message shown to the user, and the form is disposed
            ' without being shown.
            If Not fJEnew.LoadFromGL(ALNewEntries, Today, mCurClient.ClientID, m_result) Then
                Me.Cursor = Cursors.Default
                MsgBox(m_result, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            Me.Cursor = Cursors.Default

            fJEnew.ShowDialog()
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            bbiCopyToJE.Enabled = True
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user edit the selected entry's short and long descriptions, either for that GL line
    ''' alone or for every line of its transaction, then saves and reloads the details.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            If dgMainGL.SelectedRows.Count > 0 Then
                Dim sDesc, sLongDesc As String
                sDesc = sNull(CType(dgMainGL.SelectedRows(0).Tag, DataRow)("Description"), 0, True)
                sLongDesc = sNull(CType(dgMainGL.SelectedRows(0).Tag, DataRow)("LongDescription"), 0, True)
                Using fDesc As New frmGlDescriptions(sDesc, sLongDesc)
                Dim ret As String = ""
                If fDesc.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Saves only when something changed and at least one description is non-empty.
                    ' Example: old "Rent" and "" with the dialog returning the same is skipped;
                    ' both returned as "" is also skipped, so descriptions cannot be cleared
                    ' entirely.
                    If (fDesc.Description <> sDesc Or (fDesc.LongDescription <> sLongDesc)) And (fDesc.Description <> "" Or fDesc.LongDescription <> "") Then


                        ' The bound DataRow and the visible cells are updated first so the grid
                        ' shows the change at once.
                        CType(dgMainGL.SelectedRows(0).Tag, DataRow)("Description") = fDesc.Description

                        CType(dgMainGL.SelectedRows(0).Tag, DataRow)("LongDescription") = fDesc.LongDescription

                        dgMainGL.SetCellValue(dgMainGL.SelectedRows(0), colDesc.Index, fDesc.Description)
                        dgMainGL.SetCellValue(dgMainGL.SelectedRows(0), colLongDesc.Index, fDesc.LongDescription)

                        'update db
                        Dim dRow As DataRow = dgMainGL.SelectedRows(0).Tag

                        ' The ID not chosen stays 0, so the stored procedure receives either the
                        ' transaction ID or the GL ID, never both.
                        Dim glid As Integer = 0
                        Dim transID As Integer = 0
                        If fDesc.UpdateAllItems Then
                            'update all items based on the TRANSACTION ID
                            transID = CInt(dRow.Item("TransactionID"))
                        Else
                            glid = CInt(dRow.Item("GLID"))
                        End If

                        ' Descriptions are passed as positional OleDb parameters that fill the two
                        ' ? placeholders in order, so the Add calls must stay in this order;
                        ' If(..., String.Empty) turns Nothing into an empty string.
                        Dim params As New List(Of System.Data.OleDb.OleDbParameter)
                        params.Add(New System.Data.OleDb.OleDbParameter("@Description", If(fDesc.Description, String.Empty)))
                        params.Add(New System.Data.OleDb.OleDbParameter("@LongDescription", If(fDesc.LongDescription, String.Empty)))
                        sSQL = "EXEC UpdateGLItemDescription " & iNull(transID, 1, True) & ", " & iNull(glid, 1, True) & ", ?, ?, " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                        DT.ExecuteSQL(sSQL, ret, params)
                        LoadDetails()
                    End If
                End If
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Fires the copy-to-JE button so the menu and toolbar share one handler, including its enabled
    ''' state.
    ''' </summary>
    Private Sub AddNewEntryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddNewEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            bbiCopyToJE.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try

    End Sub

    Private Sub ViewDetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            bbiView.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub ReverseEntryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReverseEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Calls the reverse handler directly rather than through the button, passing on this
            ' menu's sender and args.
            tsbReverse_Click(sender, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub EditEntryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            bbiEdit.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Copies each toolbar button's enabled state onto its menu item every time the menu opens, so
    ''' the enabling rules live with the buttons. The view-check item is hidden unless a row is
    ''' selected, the current account passes any of the four bank tests, and IsCheckEntry accepts
    ''' the row's source and transaction.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ViewDetailsToolStripMenuItem.Enabled = bbiView.Enabled
            ReverseEntryToolStripMenuItem.Enabled = bbiReverse.Enabled
            EditEntryToolStripMenuItem.Enabled = bbiEdit.Enabled
            AddNewEntryToolStripMenuItem.Enabled = bbiCopyToJE.Enabled

            ViewCheckToolStripMenuItem.Visible = False
            If dgMainGL.SelectedRows.Count > 0 Then
                'check to see if the selection has a check in it.
                If BankIsQUAVENO(mCurAccount.AccountID, False) Or BankIsELMENIA(mCurAccount.AccountID) Or BankIsUnion(mCurAccount.AccountID) Or IsBankIntegrationPartner(mCurAccount.AccountID) Then
                    Dim dRow As DataRow = dgMainGL.SelectedRows(0).Tag
                    ' A null Source or TransactionID is turned into 0 by iNull before the check.
                    If IsCheckEntry(iNull(dRow("Source"), 0, True), iNull(dRow("TransactionID"), 0, True)) Then
                        ViewCheckToolStripMenuItem.Visible = True
                    End If
                End If
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub
End Class
