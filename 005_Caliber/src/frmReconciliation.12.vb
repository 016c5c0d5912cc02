' Event handlers for a bank reconciliation form: they load the form, react to edits of the
' statement date, balance, interest and fees, post or roll back a reconciliation, save or restore
' a session file, and toggle transaction display options. The text-change handlers store a parsed
' value in a module field (mStatementBalance, mInterest, mBankFees) and then call
' UpdateReconciledBalance. The bloading and bUpdatingStatementDate flags keep the date and
' checkbox handlers from reloading balances and transactions while the form is filling itself.
' Every handler has the same wrapper: MethodTimeLogger.Enter, a Stopwatch, Fault logging plus
' rethrow on error, and elapsed-time logging in Finally.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Imports System.Math
Imports System.Reflection
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraRichEdit.DocumentFormat.Office
Imports System.Net.Configuration
Imports Integrations

Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

#Region " Declarations"






#End Region

#Region "Form Events"
    ''' <summary>
    ''' All work is delegated to LoadForm, which the rollback handler also calls to refresh the form
    ''' after a rollback succeeds.
    ''' </summary>
    Private Sub frmReconciliation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' GetMethod looks up this handler by its literal name and its (Object, EventArgs)
        ' signature. If the handler is renamed without changing the string, GetMethod returns
        ' Nothing and the logger receives Nothing in place of a MethodInfo.
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("frmReconciliation_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        ' The stopwatch starts after Enter and is stopped in Finally, so the logged time covers
        ' failed runs as well as successful ones.
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try

            LoadForm()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("frmReconciliation_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            ' Throw with no argument rethrows the original exception with its stack trace intact
            ' after Fault has recorded it.
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("frmReconciliation_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub btnPost_Click(sender As Object, e As EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("btnPost_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try

            ' Exit Try leaves the outer Try, but its Finally still runs, so an ignored second
            ' click is still timed and logged. The flag is needed because the DoEvents call below
            ' can process a queued click while this handler is still running.
            If _isPostingReconciliation Then Exit Try
            _isPostingReconciliation = True

            Try
                ' The reconciled balance is recomputed before the button is disabled and before
                ' Postrecon runs.
                UpdateReconciledBalance()
                ' DoEvents processes pending window messages, including repaints and clicks, so a
                ' second btnPost click could re-enter this handler here. The
                ' _isPostingReconciliation flag turns that nested call into a no-op.
                Application.DoEvents()
                btnPost.Enabled = False
                Postrecon()
            Finally
                ' This inner Finally clears the flag and re-enables the button even if Postrecon
                ' throws. Without it the form would stay locked, and the exception would still
                ' reach the outer Catch.
                _isPostingReconciliation = False
                btnPost.Enabled = True
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("btnPost_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("btnPost_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

#End Region

#Region " Other Routines "


#End Region

    Private Sub txtStatementBalance_TextChanged(sender As Object, e As EventArgs) Handles txtStatementBalance.TextChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("txtStatementBalance_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' CDec throws on empty or non-numeric text such as "" or "-". The bare Catch
                ' swallows that, so mStatementBalance keeps its previous value and no
                ' recomputation happens until the text parses. Any exception from
                ' UpdateReconciledBalance is also swallowed here and never reaches the outer Fault
                ' logging.
                mStatementBalance = CDec(txtStatementBalance.Text)
                UpdateReconciledBalance()
            Catch
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("txtStatementBalance_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("txtStatementBalance_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub txtInterestEarned_TextChanged(sender As Object, e As EventArgs) Handles txtInterestEarned.TextChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("txtInterestEarned_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' TextChanged fires on every keystroke. Typing "-5" first tries "-", which fails
                ' CDec and is silently ignored, and then tries "-5", which reaches the negative
                ' check.
                Dim TempDecimal As Decimal = CDec(txtInterestEarned.Text.Trim)
                ' While this stays True the value is stored as its absolute value at the
                ' assignment below, so only a confirmed or suppressed negative keeps its sign.
                Dim AvoidConfirmation As Boolean = True
                'prompt before allowing change to negative - almost all interest values
                'will be positive or zero, so this will be a rare case...
                'don't prompt if they've made it intentionally a second time...
                If TempDecimal < 0 AndAlso Not _suppressInterestNegativePrompt Then
                    ' OK keeps the negative. Cancel leaves AvoidConfirmation True, so an entry of
                    ' -12.50 is stored as 12.50. This handler only reads
                    ' _suppressInterestNegativePrompt and never sets it.
                    If MsgBox("You've entered a negative value for interest earned. Please correct if done in error.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.Ok Then
                        AvoidConfirmation = False
                    End If
                ElseIf TempDecimal < 0 AndAlso _suppressInterestNegativePrompt Then 'don't prompt if they've made it intentionally a second time
                    ' With the prompt suppressed, a negative entry such as -5 is kept as -5
                    ' without asking.
                    AvoidConfirmation = False
                End If
                ' The selected combo item is cast to ComboObj, and its ID is compared with
                ' mAccountID.
                If cmbInterestGLAccount.SelectedItem IsNot Nothing AndAlso DirectCast(cmbInterestGLAccount.SelectedItem, SharedObjects.ComboObj).ID = mAccountID Then
                    ' This branch ignores the typed value completely, so any text, including a
                    ' confirmed negative, results in 0.
                    mInterest = 0 'the interest account record is the account being reconciled, so don't subtract (nor add).
                Else
                    ' Example: the user enters -3 and answers OK, which makes AvoidConfirmation
                    ' False, so mInterest is -3. If the user cancels, mInterest is 3. An entry of
                    ' 7 gives 7 either way.
                    mInterest = If(AvoidConfirmation, Math.Abs(TempDecimal), TempDecimal)
                End If

                UpdateReconciledBalance()
            Catch

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("txtInterestEarned_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("txtInterestEarned_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    Private Sub txtBankFees_TextChanged(sender As Object, e As EventArgs) Handles txtBankFees.TextChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("txtBankFees_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Fees are always stored as an absolute value, so "-25" and "25" both set
                ' mBankFees to 25. Unparseable text is swallowed and the old value is kept.
                mBankFees = System.Math.Abs(CDec(txtBankFees.Text.Trim))
                UpdateReconciledBalance()
            Catch

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("txtBankFees_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("txtBankFees_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    Private Sub btnRollBack_Click(sender As Object, e As EventArgs) Handles btnRollBack.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("btnRollBack_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""

                ' The style OR-combines OkCancel and AbortRetryIgnore.
                Dim Result As MsgBoxResult = MsgBox("Are you sure you wish to roll back the most recent " & mLastReconciledDateString & " bank reconciliation?" & vbCrLf & _
                          "You will not be able to undo this operation.", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName)
                ' Only No or Cancel stops here. Any other result continues into the rollback.
                If Result = MsgBoxResult.No Or Result = MsgBoxResult.Cancel Then
                    Exit Try
                End If

                ' The two parameters, the reconciliation ID and the current user's RefID, are
                ' passed positionally to the RollBackReconciliation stored procedure.
                Dim ALprams As New ArrayList
                Dim prm As OleDb.OleDbParameter

                'Build parameter collection for stored procedure.
                prm = New OleDb.OleDbParameter
                prm.OleDbType = OleDb.OleDbType.Integer
                prm.ParameterName = "@ReconciliationID"
                prm.Value = mLastReconciliationID
                ALprams.Add(prm)

                prm = New OleDb.OleDbParameter
                prm.OleDbType = OleDb.OleDbType.Integer
                prm.ParameterName = "@UserID"
                prm.Value = SharedObjects.Globals.gUsr.RefID
                ALprams.Add(prm)

                Dim ErrMsg As String = ""
                Dim ds As New DataSet
                ' The reconciliation's GL transactions are read into ds before the rollback
                ' procedure runs. The reversal loop below works from this snapshot, not from a
                ' query made after the rollback.
                sSQL = "EXEC [LoadReconciliationTransactions] " & AlmeVo.xNullFunctions.iNull(mLastReconciliationID, 1, True)

                ' If this read fails, the handler stops before anything has been rolled back.
                If Not Globals.DT.SelectFill(sSQL, "GLTransactions", ds, ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                ' If the stored procedure fails, the handler stops before any GL entry is
                ' reversed.
                If Not Globals.DT.ExecuteSP("RollBackReconciliation", CType(ALprams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                ' Rows are collected into tranGroup while TransactionID stays the same. When the
                ' ID changes, the finished group is reversed as a unit. Example: IDs 7, 7, 9
                ' produce one reversal of both rows with ID 7 when the 9 arrives, and one reversal
                ' of the single row with ID 9 after the loop. Rows that share an ID but are not
                ' adjacent end up in separate groups.
                Dim tranGroup As ArrayList = Nothing
                Dim lastTranID As Integer = 0
                For Each r As DataRow In ds.Tables("GLTransactions").Rows
                    If Not AlmeVo.xNullFunctions.iNull(r("TransactionID"), 0, True) = lastTranID Then
                        'reverse the transactions
                        lastTranID = AlmeVo.xNullFunctions.iNull(r("TransactionID"), 0, True)
                        ' On the first row tranGroup is still Nothing, so the first change of ID
                        ' starts a group without reversing anything.
                        If tranGroup IsNot Nothing AndAlso Not ReverseReconciliationGLEntry(tranGroup, ErrMsg) Then
                            MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        End If
                        tranGroup = Nothing
                    End If
                    If tranGroup Is Nothing Then tranGroup = New ArrayList
                    tranGroup.Add(New CaliberData.GeneralLedgerEntry(r))

                Next
                ' This reverses the last group, which the loop never flushes because no later ID
                ' change follows it.
                If tranGroup IsNot Nothing AndAlso tranGroup.Count > 0 Then
                    If Not ReverseReconciliationGLEntry(tranGroup, ErrMsg) Then
                        MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Try
                    End If
                End If

                'add alert to entity
                Dim AL As New Alerts.Alert
                AL.AlertDate = Date.Now
                AL.AlertEventType = AlmeVo.Enums.AlertEventTypes.GeneralLedgerMovement
                AL.AlertText = "An account reconciliation from " & mLastReconciledDateString & " has been rolled back for " & mBankSummaryLine
                Globals.AlertEngine.ProcessAlert(AL, False)
                MsgBox("The most recent bank reconciliation has been rolled back.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                ' LoadForm reloads the form so it reflects the state after the rollback.
                LoadForm()

            Catch ex As Exception
                ' This inner Catch reports the error to the user and does not rethrow, so rollback
                ' errors never reach the outer Fault logging.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("btnRollBack_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("btnRollBack_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub btnCCSplit_Click(sender As Object, e As EventArgs) Handles btnCCSplit.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("btnCCSplit_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                ' The interest text is parsed here without a guard, so invalid text throws and is
                ' shown by the inner Catch. The current mARCCTotals go into the dialog and are
                ' replaced only when the dialog returns OK, so Cancel keeps the previous totals.
                Using dlg As New frmCCSplit(mClientID, CDec(txtInterestEarned.Text), mARCCTotals)
                    If dlg.ShowDialog() = DialogResult.OK Then
                        mARCCTotals = dlg.ARCCTotals
                    End If
                End Using

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("btnCCSplit_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("btnCCSplit_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub dtpStatementDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpStatementDate.ValueChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("dtpStatementDate_ValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try

            'Populate Interest and Bank Fees Posting Date Fields With Statement Date
            If bUpdatingStatementDate Then Exit Try

            ' The posting dates follow the statement date even while the form is loading, because
            ' this copy happens before the bloading check.
            dtpBankFeesPostDate.Value = dtpStatementDate.Value
            dtpInterestPostDate.Value = dtpStatementDate.Value

            'We do NOT want to do all of this whenever the form is still loading, especially since it will eventually
            'be called by the functions that happen afterwards anyway, and by other parts that are constantly changing it.
            'We *only* want it to build up the transaction grid *here* if the user is the one changing it.
            If Not bloading Then
                Dim sError As String = ""
                ' The current balance must load first. On failure the handler stops, leaving the
                ' transaction grid and totals as they were.
                If Not GetCurrentBalance(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If
                ' The transactions are reloaded only when chkHide is checked. When it is
                ' unchecked, the existing list is kept and only the balance is recomputed.
                If chkHide.Checked Then LoadTransactions()
                UpdateReconciledBalance()

                ' Interest and fees are fetched after the reconciled balance has been updated.
                GetInterestAndFees()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("dtpStatementDate_ValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("dtpStatementDate_ValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sFile As String = ""

            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ' The month, day and year are joined without zero padding, so single-digit months and
            ' days produce a shorter file name.
            sfd.FileName = "Reconciliation-" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".dat"


            If sfd.ShowDialog() = DialogResult.OK Then
                sFile = sfd.FileName
                ' SaveState returns a success flag, which decides which message is shown.
                If SaveState(sFile) Then
                    MsgBox("The current session has been saved, and can be reloaded at any time.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    ' On success the form's DialogResult is set to OK, which closes the form when
                    ' it was shown modally. On failure the form stays open so the user can try
                    ' again.
                    Me.DialogResult = DialogResult.OK
                Else
                    MsgBox("There was an error saving your entries.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub btnRestoreSession_Click(sender As Object, e As EventArgs) Handles btnRestoreSession.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("btnRestoreSession_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                Dim sFile As String = ""

                ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                ofd.FileName = ""

                ' Cancelling the file dialog exits without loading anything. Errors from LoadState
                ' are shown in a message box by the inner Catch.
                If ofd.ShowDialog() = DialogResult.OK Then
                    sFile = ofd.FileName
                Else
                    Exit Try
                End If
                LoadState(sFile)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("btnRestoreSession_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("btnRestoreSession_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    Private Sub chkHide_CheckedChanged(sender As Object, e As EventArgs) Handles chkHide.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("chkHide_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Nothing happens while bloading is True, so assigning the saved value during load
            ' neither reloads the data nor saves the setting again.
            If Not bloading Then
                Dim sError As String = ""
                If Not GetCurrentBalance(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If
                LoadTransactions()
                UpdateReconciledBalance()
                If bEnableAutoRecItems Then
                    ' When auto-reconcile items are enabled, the popup receives the statement date
                    ' and the new checkbox state.
                    fRecPopup.SetEndDateForTransactions(dtpStatementDate.Value, chkHide.Checked)
                End If
                ' The preference is saved only after the balance loaded successfully. If
                ' GetCurrentBalance fails, the setting is left unchanged.
                mSettings.HideTransactions = chkHide.Checked
                mSettings.Save()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("chkHide_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("chkHide_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    Private Sub chkCombineDeposits_CheckedChanged(sender As Object, e As EventArgs) Handles chkCombineDeposits.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("chkCombineDeposits_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' This follows the same sequence as chkHide: the balance, then the transactions, then
            ' the reconciled balance. The difference is that the combine option is not saved to
            ' mSettings.
            If Not bloading Then
                Dim sError As String = ""
                If Not GetCurrentBalance(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If
                LoadTransactions()
                UpdateReconciledBalance()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("chkCombineDeposits_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("chkCombineDeposits_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

End Class
