' Handles the payment grid form's sorting, its filter check boxes, context menu and refresh, and
' the viewing of cleared-check images. Check viewing runs on a BackgroundWorker while a modal
' fStatus dialog blocks the click handler. That dialog is closed either by the worker's completion
' handler or, on the QUAVENO path, by talbero's CancelWaitThread and ItemNotFound events;
' ItemNotFound also sets bNoItemFound, which the click handler reads once the dialog returns.
' bIgnoreChange links the two "All" check boxes so one handler can update the other without
' re-running it. Every method logs entry, logs and rethrows any exception, and logs elapsed
' milliseconds in a Finally block, so timing is recorded even on early Exit Sub or failure.
Imports System.ComponentModel
Imports System.Reflection
Imports APClasses
Imports Caliber.BankIntegration
Imports AlmeVo.Enums
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports Integrations.Banking
Imports CheckImage = Integrations.Banking.CheckImage

Partial Public Class frmPaymentViewer
    Inherits DevExpress.XtraEditors.XtraForm

#Region " COMBO BOX "

    ''' <summary>
    ''' Sorts the date and amount columns by their typed values; setting e.Handled makes the grid
    ''' use SortResult, and every other column falls through unhandled to the grid's default
    ''' comparison. Cell values are converted implicitly to Date or Decimal, so a cell that cannot
    ''' convert throws, and the exception is logged and rethrown.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            If e.Column Is colPaymentDate Then
                Dim d1 As Date = e.CellValue1
                Dim d2 As Date = e.CellValue2
                e.SortResult = Date.Compare(d1, d2)
                e.Handled = True
            ElseIf e.Column Is colAmount Then
                Dim d1 As Decimal = e.CellValue1
                Dim d2 As Decimal = e.CellValue2
                ' A numeric comparison puts 9.50 before 100.00, whereas a text comparison of the
                ' same values would put "100.00" first.
                e.SortResult = Decimal.Compare(d1, d2)
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

#End Region

#Region " CHECK BOXES "

    ''' <summary>
    ''' Checking forces chkAAll on and clears and disables both combo boxes and chkAAll. Unchecking
    ''' re-enables chkAAll and cboClients but leaves chkAAll checked, so cboAccounts stays disabled
    ''' until chkAAll is unchecked.
    ''' </summary>
    Private Sub chkCAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            ' While the flag is set, the chkAAll handler raised by the assignment below returns at
            ' once, so cboAccounts is cleared and disabled here instead.
            bIgnoreChange = True
            If chkCAll.Checked Then
                chkAAll.Checked = True
                cboAccounts.SelectedIndex = -1
                cboAccounts.Enabled = False
                chkAAll.Enabled = False
                cboClients.SelectedIndex = -1
                cboClients.Enabled = False
            Else
                chkAAll.Enabled = True
                cboClients.Enabled = True
            End If
            ' Reset so that later user clicks on chkAAll are handled normally.
            bIgnoreChange = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Clears and disables cboAccounts while checked and re-enables it when unchecked; the previous
    ''' selection is not restored.
    ''' </summary>
    Private Sub chkAAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            ' Exit Sub inside Try still runs the Finally block, so a skipped call is still logged
            ' and timed.
            If bIgnoreChange Then Exit Sub
            bIgnoreChange = True
            If chkAAll.Checked Then
                cboAccounts.SelectedIndex = -1
                cboAccounts.Enabled = False
            Else
                cboAccounts.Enabled = True
            End If
            bIgnoreChange = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' When checked, every row is made visible. When unchecked, voided rows are hidden but no row
    ''' is un-hidden, so a non-voided row keeps its current visibility. Example: five rows, two
    ''' voided, unchecked, leave 3 visible and show "3 records"; a count of one shows "1 record".
    ''' </summary>
    Private Sub chkShowVoids_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowVoids.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            Dim recordCount As Integer = 0
            For Each r As DataGridViewRow In dgMain.Rows
                ' Each row's Tag is expected to hold its Payment; only the voided test reads it.
                Dim oPayment As Payment = r.Tag
                If chkShowVoids.Checked Then
                    r.Visible = True
                Else
                    If oPayment.Voided Then
                        r.Visible = False
                    End If
                End If
                If r.Visible Then recordCount = recordCount + 1
            Next
            lblRecordCount.Text = recordCount & " record" & IIf(recordCount = 1, "", "s")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

#End Region

#Region " VIEW CLEARED CHECK "

    ''' <summary>
    ''' Works on the first selected row only. The worker starts before the status dialog is shown.
    ''' Its completion handler is delivered through the UI message loop, which ShowDialog pumps, so
    ''' fStatus is assigned before that handler can close it.
    ''' </summary>
    Private Sub ViewClearedCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewClearedCheckToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim oPayment As Payment = dgMain.SelectedRows(0).Tag
                bNoItemFound = False
                ' Holding Ctrl while choosing the menu item turns on bDemoMode, which is passed to
                ' talbero.ViewCheck; it is cleared once the dialog returns.
                bDemoMode = My.Computer.Keyboard.CtrlKeyDown

                If oPayment IsNot Nothing Then
                    bwViewCheck = New System.ComponentModel.BackgroundWorker()
                    bwViewCheck.WorkerSupportsCancellation = True
                    bwViewCheck.RunWorkerAsync(oPayment)

                    fStatus = New frmStatus("Loading check.", True, False, False)
                    ' Blocks here until fStatus is closed by bwViewCheck_RunWorkerCompleted or by
                    ' StatusForm_THREADSAFE.
                    fStatus.ShowDialog()

                    bDemoMode = False

                    ' bNoItemFound is reset before each lookup and set only by
                    ' talbero_ItemNotFound, so this message can appear only after the QUAVENO
                    ' path.
                    If bNoItemFound Then
                        MsgBox("Unable to locate the check at Columbia Bank.  It may not have cleared yet, or it may be a check that was cleared prior to starting DataVault integration.", MsgBoxStyle.Exclamation, "Check Not Found")
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread with the Payment as its argument. It looks up the payment's GL
    ''' account and picks the lookup by the bank's AdvancedIntegration: QUAVENO goes through
    ''' talbero, and any other bank goes through the bank-integration service. Only that second path
    ''' can set e.Result, to a one-item list of CheckImage.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwViewCheck.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            Dim oPayment As Payment = e.Argument

            Dim account As Account = CommonFunctions.GetAccount(oPayment.PaymentGLAccountID1, DT)

            ' A missing account or bank ends the work with no result, so the completion handler
            ' only closes the status dialog.
            If account Is Nothing OrElse account.Bank Is Nothing Then Exit Sub

            Select Case account.Bank.AdvancedIntegration
                Case AdvancedIntegrationBanks.QUAVENO
                    Dim secureKey As String = ""
                    Dim talberoUserID As String = ""
                    Dim terminalKey As String = ""
                    ' talberoUserID and terminalKey must both be non-empty for the lookup to run.
                    ' secureKey may be empty.
                    CommonFunctions.GetPPBIAPIInfo(1, oPayment.PaymentGLAccountID1, secureKey, talberoUserID, terminalKey)

                    If talberoUserID <> "" And terminalKey <> "" Then
                        ' Keys are added in this order: bank account number, check number, then
                        ' the amount converted to text.
                        Dim lSecKeys As New List(Of String)
                        lSecKeys.Add(GetBankAccountNumber(oPayment.PaymentGLAccountID1))
                        lSecKeys.Add(oPayment.CheckNumber)
                        lSecKeys.Add(oPayment.Amount)

                        talbero = New QUAVENO.Integration(secureKey, talberoUserID, terminalKey)
                        ' This branch never sets e.Result. Display, and the not-found and cancel
                        ' notices, come back through talbero's events.
                        talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.APCheck, 0, bDemoMode, lSecKeys)
                    End If

                Case Else ' Use the BankIntegration service...
                    Dim IsIntegrationPartner As Boolean = CommonFunctions.IsBankIntegrationPartner(account.AccountID)

                    ' An account that is not a partner ends with no result and no message.
                    If Not IsIntegrationPartner Then Exit Sub

                    Try
                        ' The partner record for the "ap_check_image" feature supplies CustomerId
                        ' and is handed to the factory to get the bank-specific IIntegratedBank.
                        Dim feature As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID, "ap_check_image")
                        Dim checkImages As New List(Of CheckImage)
                        Dim bankIntegratedbank As IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(feature)

                        Dim lockboxId As String = CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)

                        Dim checkDate As Date = CommonFunctions.GetCheckClearedDate(account.AccountID, oPayment.CheckNumber, oPayment.Amount, DT)

                        ' A Nothing Date is Date.MinValue, which here marks a check the bank has
                        ' not cleared yet; the user is told and no result is set.
                        If checkDate = Nothing Then
                            XtraMessageBox.Show($"Check number {oPayment.CheckNumber} has not been posted by the bank yet.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        Dim listOfCheckImage As New List(Of CheckImage)
                        ' Fetched by customer, lockbox, bank account number, cleared date and
                        ' check number; a Nothing image leaves e.Result unset, so nothing is
                        ' shown.
                        Dim checkImage As CheckImage = bankIntegratedbank.GetApCheckImage(feature.CustomerId, lockboxId, account.BankAccountNumber, checkDate, oPayment.CheckNumber)
                        If checkImage IsNot Nothing Then
                            listOfCheckImage.Add(checkImage)
                            e.Result = listOfCheckImage
                        End If
                    Catch ex As Exception
                        ' Any failure inside this block is reported here and swallowed, so DoWork
                        ' completes normally and e.Error stays Nothing. Only failures outside this
                        ' block reach the outer Catch and e.Error.
                        XtraMessageBox.Show($"Error getting check image for check number {oPayment.CheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
            End Select

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork ends. Closing and disposing fStatus ends the ShowDialog
    ''' call in the menu click handler.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwViewCheck.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            If fStatus IsNot Nothing Then
                fStatus.Close()
                fStatus.Dispose()
            End If

            ' Nothing here means no image was found, the lookup failed, or the check went through
            ' the QUAVENO path.
            If e.Error IsNot Nothing Then
                ' e.Error is tested before e.Result because RunWorkerCompletedEventArgs.Result
                ' throws when an error was recorded.
                XtraMessageBox.Show("Error getting check image.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf e.Result IsNot Nothing Then
                Dim checkImageList As List(Of CheckImage) = CType(e.Result, List(Of CheckImage))
                ' frmCheck takes an array, so the list from DoWork is converted; on the
                ' bank-integration path it holds exactly one image.
                Dim frmCheck As New frmCheck(checkImageList.ToArray)
                frmCheck.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Matches the parameterless signature of StatusForm_THREADSAFE so that method can be passed to
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub DEL_Close()

    ''' <summary>
    ''' talbero events may arrive off the UI thread. This re-enters itself through Invoke so that Close
    ''' runs on fStatus's own thread.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer")
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            If fStatus IsNot Nothing Then
                If fStatus.InvokeRequired Then
                    Dim del As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                    ' Invoke waits until the call has run on fStatus's thread, where
                    ' InvokeRequired is false and Close runs.
                    fStatus.Invoke(del)
                Else
                    ' Only closes the form; unlike the completion handler, it does not dispose it.
                    fStatus.Close()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the bank account number for a GL account by running a stored procedure as a scalar
    ''' query; the result becomes the first key sent to talbero.ViewCheck.
    ''' </summary>
    Private Function GetBankAccountNumber(AccountID As Integer) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer", AccountID)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            Dim sBankAcct As String = ""
            Dim sBankName As String = ""
            Dim sSQL As String = ""

            Try
                ' A failed query is passed on to the caller with the message that comes back
                ' in sBankName.
                sSQL = "EXEC GetBankAccountNumber " & AlmeVo.xNullFunctions.iNull(AccountID, 1, True)
                If Not DT.SelectScalarString(sSQL, sBankAcct, sBankName) Then Throw New Exception(sBankName)

            Catch ex As Exception
                Throw
            End Try

            Return sBankAcct

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Raised by talbero and also called directly by talbero_ItemNotFound. It acts only while
    ''' bwViewCheck is still running: it requests cancellation and closes the status dialog, which
    ''' lets the menu click handler continue.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer")
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            If bwViewCheck IsNot Nothing AndAlso bwViewCheck.IsBusy Then
                bwViewCheck.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the wait first, then sets the flag that the menu click handler reads after its dialog
    ''' returns.
    ''' </summary>
    Private Sub talbero_ItemNotFound() Handles talbero.ItemNotFound
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer")
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            CancelWaitThread()
            bNoItemFound = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

#End Region

#Region " GRID "

    ''' <summary>
    ''' Re-evaluated on each opening, using the first selected row.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            ' Hidden unless the selected row is a check payment on an account that is a
            ' bank-integration partner or uses QUAVENO.
            ViewClearedCheckToolStripMenuItem.Visible = False

            If dgMain.SelectedRows.Count > 0 Then
                Dim oPayment As Payment = dgMain.SelectedRows(0).Tag
                ' Or and And do not short-circuit, so both bank lookups run whenever a row is
                ' selected, even for non-check payments.
                ViewClearedCheckToolStripMenuItem.Visible = (CommonFunctions.IsBankIntegrationPartner(oPayment.PaymentGLAccountID1) Or CommonFunctions.BankIsQUAVENO(oPayment.PaymentGLAccountID1, False)) And oPayment.PaymentType1 = PaymentTypes.Check
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' A content click runs only the logging and timing wrapper.
    ''' </summary>
    Private Sub dgMain_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Starts a new bwLoad on each click, then shows a modal status dialog owned by this form, so
    ''' the form stays blocked until fStatus is closed.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                              sender, e)
        Dim stopwatch As Stopwatch = stopwatch.StartNew()
        Try
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerReportsProgress = False
            bwLoad.RunWorkerAsync()

            ' fStatus is replaced with this load's dialog, so any code that closes fStatus during
            ' the load closes this one.
            fStatus = New frmStatus("Loading Payment Information...", True, False, False)
            fStatus.StartPosition = FormStartPosition.CenterScreen
            fStatus.ShowDialog(Me)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

End Class
