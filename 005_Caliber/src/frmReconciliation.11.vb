' These are the reconciliation form's helpers and event handlers. They keep the attachment
' button's caption in step with the document count, and push control updates onto the control's
' own thread. They also drive the background workers for automatic reconciliation and
' statement-balance fetches, handle select-all clicks on the checks and deposits grids, filter
' numeric keystrokes, and guard closing. The THREADSAFE helpers call themselves again through
' Invoke, so the second pass runs on the UI thread and takes the direct branch. Grid clicks and
' the completion of automatic reconciliation both end in UpdateReconciledBalance.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.LookAndFeel
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports Caliber.GL.Reconciliation
Imports Caliber.Base.DBconn
Imports DevExpress.XtraEditors
Imports Serilog

Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

    Private Sub UpdateDocumentCount()
        LoggingService.LogComponentMethod("UpdateDocumentCount", "GL.Reconciliation")
        Try
            ' The count is reset to zero first, so an exception swallowed by the empty Catch
            ' leaves it at 0 rather than at a stale value.
            mDocumentCount = 0

            If bTesting = True Then
                ' In testing mode the count is fixed at 100, whatever documents are loaded.
                mDocumentCount = 100
            Else
                mDocumentCount = mDocuments.Count
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetupDocumentButton()
        LoggingService.LogComponentMethod("SetupDocumentButton", "GL.Reconciliation")
        Try
            UpdateDocumentCount()

            ' Any count above zero gives the wider 145 button for the longer "View" caption; zero
            ' gives "Add" at 111. In testing mode (count 100) the button always reads "View
            ' Attachments".
            If mDocumentCount > 0 Then
                btnAttachDocument.Width = 145
                btnAttachDocument.Text = "View Attachments"
            Else
                btnAttachDocument.Width = 111
                btnAttachDocument.Text = "Add Attachments"
            End If
        Catch ex As Exception
        End Try
    End Sub

    '*** Thread safe updating of objects ***
    Private Sub dtpStatementDateValue_THREADSAFE(ByVal value As DateTime)
        LoggingService.LogComponentMethod("dtpStatementDateValue_THREADSAFE", "GL.Reconciliation", value)
        ' The delegate points back at this same method. Invoke blocks until the second call has
        ' assigned the value on the control's thread.
        Dim DEL As New DEL_dtpStatementDate_Value(AddressOf dtpStatementDateValue_THREADSAFE)
        If dtpStatementDate.InvokeRequired Then
            dtpStatementDate.Invoke(DEL, New Object() {value})
        Else
            dtpStatementDate.Value = value
        End If
    End Sub

    Private Sub txtStatementBalanceText_THREADSAFE(ByVal txt As String)
        LoggingService.LogComponentMethod("txtStatementBalanceText_THREADSAFE", "GL.Reconciliation", txt)
        Dim DEL As New DEL_txtStatementBalance_Text(AddressOf txtStatementBalanceText_THREADSAFE)
        If txtStatementBalance.InvokeRequired Then
            txtStatementBalance.Invoke(DEL, New Object() {txt})
        Else
            txtStatementBalance.Text = txt
        End If
    End Sub

    Private Sub SetDGCellValue_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgr As DataGridViewRow, ByVal colindex As Integer, ByVal value As Object)
        LoggingService.LogComponentMethod("SetDGCellValue_THREADSAFE", "GL.Reconciliation", dg, dgr, colindex, value)
        Dim DEL As New DEL_SetDGCellValue(AddressOf SetDGCellValue_THREADSAFE)
        If dg.InvokeRequired Then
            dg.Invoke(DEL, New Object() {dg, dgr, colindex, value})
        Else
            dg.SetCellValue(dgr, colindex, value)
        End If
    End Sub

    Private Function GetRecItemPopup_THREADSAFE()
        LoggingService.LogComponentMethod("GetRecItemPopup_THREADSAFE", "GL.Reconciliation")
        ' result is untyped, so it stays Nothing when there is no popup.
        Dim result
        If fRecPopup IsNot Nothing Then
            If fRecPopup.InvokeRequired Then
                Dim DEL As New DEL_GetRecItemPopup(AddressOf GetRecItemPopup_THREADSAFE)
                ' Off the popup's thread, this re-enters through Invoke and returns the same popup
                ' reference obtained on its own thread.
                result = fRecPopup.Invoke(DEL)
            Else
                result = fRecPopup
            End If
        End If
        Return result
    End Function

    Private Sub bwAutoRec_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwAutoRec.DoWork
        LoggingService.LogComponentMethod("bwAutoRec_DoWork", "GL.Reconciliation", sender, e)
        RunAutoRecItems()
    End Sub

    Private Sub bwAutoRec_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwAutoRec.ProgressChanged
        LoggingService.LogComponentMethod("bwAutoRec_ProgressChanged", "GL.Reconciliation", sender, e)
        ' UserState is whatever was passed to ReportProgress. It must not be Nothing, because
        ' ToString is called on it.
        fStatus.SetMessage(e.UserState.ToString)
    End Sub

    Private Sub bwAutoRec_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwAutoRec.RunWorkerCompleted
        LoggingService.LogComponentMethod("bwAutoRec_RunWorkerCompleted", "GL.Reconciliation", sender, e)
        ' The balance is recalculated before the status window closes. fStatus is checked for
        ' Nothing here but not in ProgressChanged.
        UpdateReconciledBalance()

        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If
    End Sub
    Private Sub bwGetBankBalance_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwGetBankBalance.DoWork
        LoggingService.LogComponentMethod("bwGetBankBalance_DoWork", "GL.Reconciliation", sender, e)
        ' The worker's argument must convert to a Date, the statement date whose balance is
        ' fetched.
        Dim sDate As Date = e.Argument

        ' QUAVENO is tested first, so a bank that matches both uses the QUAVENO fetch; a bank matching
        ' neither fetches nothing.
        If Common_Objects.CommonFunctions.BankIsQUAVENO(Me.mAccountID, False) Then
            GetQUAVENOStatementBalance(sDate)
        ElseIf Common_Objects.CommonFunctions.BankIsELMENIA(Me.mAccountID) Then
            GetELMENIAStatementBalance(sDate)
        End If
    End Sub

    Private Sub dgSystem_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgChecks.CellClick, dgDeposits.CellClick
        LoggingService.LogComponentMethod("dgSystem_CellClick", "GL.Reconciliation", sender, e)
        ' Pending UI messages are pumped before and after a 200 ms pause, so the grid's own
        ' processing of the click completes before the selection logic below reads or sets cells.
        Application.DoEvents()
        Threading.Thread.Sleep(200)
        Application.DoEvents()
        If e.ColumnIndex = 0 Then 'Selection column clicked
            If e.RowIndex = -1 Then 'header clicked
                If sender Is dgChecks Then
                    ' A header click alternates between ticking and clearing every row. With
                    ' bCheckAllChecks True, all rows are ticked and the flag flips to False, so
                    ' the next header click clears them all.
                    If bCheckAllChecks = True Then
                        For i = 0 To dgChecks.AllRows.Count - 1
                            dgChecks.SetCellValue(dgChecks.AllRows(i), 0, True)
                        Next
                    Else
                        For i = 0 To dgChecks.AllRows.Count - 1
                            dgChecks.SetCellValue(dgChecks.AllRows(i), 0, False)
                        Next
                    End If
                    bCheckAllChecks = Not bCheckAllChecks
                ElseIf sender Is dgDeposits Then
                    ' mBUpdatingRows is True only while the deposit rows are being set in bulk.
                    Me.mBUpdatingRows = True
                    If bCheckAllDeposits = True Then
                        For i = 0 To dgDeposits.AllRows.Count - 1
                            dgDeposits.SetCellValue(dgDeposits.AllRows(i), 0, True)
                        Next
                    Else
                        For i = 0 To dgDeposits.AllRows.Count - 1
                            dgDeposits.SetCellValue(dgDeposits.AllRows(i), 0, False)
                        Next
                    End If
                    bCheckAllDeposits = Not bCheckAllDeposits
                    Me.mBUpdatingRows = False
                End If
            Else
                Dim arChangedRows As New ArrayList
            End If

        End If
        ' The reconciled balance is recomputed on every click, whatever the row or column.
        UpdateReconciledBalance()
        Application.DoEvents()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.LogComponentMethod("btnCancel_Click", "GL.Reconciliation", sender, e)
        ' Setting DialogResult closes a dialog shown modally. FormClosing still runs and can
        ' cancel the close during posting.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtBankFees_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInterestEarned.KeyPress, txtBankFees.KeyPress, txtStatementBalance.KeyPress
        LoggingService.LogComponentMethod("txtBankFees_KeyPress", "GL.Reconciliation", sender, e)

        ' When text is selected, the keystroke replaces it, so only the character class is
        ' filtered: digits, '.', '-' and backspace. No position or count checks apply. All three
        ' senders are cast to DJTextBox.
        If CType(sender, ControlsLib.DJTextBox).SelectionLength > 0 Then
            If Not (IsNumeric(e.KeyChar)) And (e.KeyChar <> ".") And (e.KeyChar <> "-") And (e.KeyChar <> Chr(8)) Then
                e.Handled = True
            End If

        Else
            If Not IsNumeric(e.KeyChar) Then
                ' For example, typing '.' into "12.5" is rejected.
                If e.KeyChar = "." Then        'allow 1 decimal only
                    If sender.Text.Contains("."c) Then
                        e.Handled = True
                    End If
                ElseIf e.KeyChar = "-" Then    'allow negatives as first value only
                    ' A minus is accepted only with the caret at position 0; elsewhere it is
                    ' rejected. An existing minus is not checked for.
                    If TypeOf sender Is System.Windows.Forms.TextBox Then
                        If CType(sender, System.Windows.Forms.TextBox).SelectionStart > 0 Then
                            e.Handled = True
                        End If
                    ElseIf TypeOf sender Is ControlsLib.DJTextBox Then
                        If CType(sender, ControlsLib.DJTextBox).SelectionStart > 0 Then
                            e.Handled = True
                        End If
                    End If
                ElseIf e.KeyChar <> Chr(8) Then             'make sure only allow backspace
                    ' Every other non-digit except backspace (Chr(8)) is rejected.
                    e.Handled = True
                End If
            Else
                ' Digits after the point are limited to two. For "12.34", location is 2 and the
                ' length 5 exceeds 4, so a digit with the caret at 5 is rejected. With the caret
                ' at 1, before the point, the digit is accepted, so the whole-number part can
                ' still grow.
                Dim txtbox As ControlsLib.DJTextBox = CType(sender, ControlsLib.DJTextBox)
                Dim location As Integer = txtbox.Text.IndexOf(".")
                If location > -1 Then
                    If txtbox.Text.Length > location + 2 Then
                        If txtbox.SelectionStart > location Then
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmReconciliation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.LogComponentMethod("frmReconciliation_FormClosing", "GL.Reconciliation", sender, e)
        ' The popup cleanup below runs whether or not this close is cancelled.
        If _isPostingReconciliation Then
            e.Cancel = True
        End If

        If Me.fRecPopup IsNot Nothing Then
            ' The popup's settings are saved before it is closed and disposed.
            Me.fRecPopupSettings.SaveFormSettings(Me.fRecPopupSettings)

            Me.fRecPopup.Close()
            Me.fRecPopup.Dispose()
        End If
    End Sub

    Private Sub frmReconciliation_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        LoggingService.LogComponentMethod("frmReconciliation_GotFocus", "GL.Reconciliation", sender, e)
        ' Keeps the popup in front whenever the main form regains focus.
        If Me.fRecPopup IsNot Nothing Then
            Me.fRecPopup.BringToFront()
        End If
    End Sub
End Class
