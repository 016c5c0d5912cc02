' Menu and toolbar handlers for a unit account's transaction grid. Each action reads the first
' selected row of gvmain from ARTCollection. A transfer copies the transaction to another account,
' reverses the source and writes notes. Check and coupon viewing ask the database for the
' transaction's lockbox source, start a matching BackgroundWorker and block on a modal frmStatus.
' Actions that change data end by calling ReloadThisTransactionAccount so the grid shows the new
' rows.
Imports CaliberData
Imports Common_Objects
Imports DevExpress.Charts.Services
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports SharedObjects
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports themes.frmThemes

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Fields"

#End Region

    ''' <summary>
    ''' Shows the account picker limited to the current client; nothing happens unless the picker
    ''' returns OK.
    ''' </summary>
    Private Sub mniTransferTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniTransferTransaction.Click
        Try
            Dim uas As New FrmUnitAccountSelector(mCurUnitAccount.ClientID)
            If uas.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim sError As String = ""
                Dim nToAccountID As Integer = uas.SelectedUnitAccountID
                Dim sToAccountNumber As String = uas.SelectedUnitAccountNumber
                ' If no row is selected, GetSelectedRows(0) throws and the outer Catch shows the
                ' message instead.
                Dim tran As ARTransaction = CType(Me.ARTCollection.Item(Me.gvmain.GetSelectedRows(0)), ARTransaction)
                Dim newTran As New ARTransaction
                Dim sReason As String = ""

                sReason = InputBox("Enter a reason for this transfer.", "Transfer Reason", " ")
                If sReason = "" Then Return
                If sReason.Trim() = "" Then
                    MsgBox("A reason must be entered to transfer a transaction.", MsgBoxStyle.Information)
                    Return
                End If

                ' Every field below is copied from the source, except the target account,
                ' supporting text and the link back to the source.
                If tran IsNot Nothing Then
                    newTran.ACH = tran.ACH
                    newTran.AddToDepositSlip = tran.AddToDepositSlip
                    newTran.Amount = tran.Amount
                    newTran.ARBasis = tran.ARBasis
                    newTran.BatchID = tran.BatchID
                    newTran.CCID = tran.CCID
                    newTran.ClientID = tran.ClientID
                    newTran.CostCenterID = tran.CostCenterID
                    newTran.Description = tran.Description
                    newTran.GLTransactionID = tran.GLTransactionID
                    newTran.GroupID = tran.GroupID
                    newTran.PaymentType = tran.PaymentType
                    newTran.PostingCodeID = tran.PostingCodeID
                    newTran.PostingDate = tran.PostingDate
                    newTran.RefNumber = tran.RefNumber
                    newTran.Source = tran.Source
                    ' Records the source account, today's date and the acting user on the copy so
                    ' the move can be traced from the target side.
                    newTran.SupportingText = "TRANSFER FROM " & mCurUnitAccount.AccountNumber & " ON " & Date.Today.ToShortDateString & " by " & gUsr.DisplayFL
                    newTran.TAcctID = tran.TAcctID
                    newTran.UnitAccountID = nToAccountID
                    ' ChangedID holds the source transaction's ID, tying the new row to the one it
                    ' replaces.
                    newTran.ChangedID = tran.ID

                    '-- Create a client note for this transaction
                    Dim cNote As CommonClasses.Note = New CommonClasses.Note(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))

                    cNote.AuthorID = gUsr.RefID
                    cNote.InternalViewOnly = True
                    cNote.NoteDate = Date.Today
                    cNote.RefType = Enums.ObjectTypes.UnitAccount
                    cNote.RefID = newTran.UnitAccountID
                    cNote.Type = Enums.NoteTypes.Transfer
                    ' Math.Abs makes the note show the amount without its sign, so an amount of
                    ' -150 and one of 150 read the same.
                    cNote.NoteText = "Payment transaction dated " & newTran.PostingDate.ToShortDateString & " in the amount of " & FormatCurrency(Math.Abs(newTran.Amount), , TriState.UseDefault, , TriState.UseDefault, "$") & " was transferred from unit account # " & mCurUnitAccount.AccountNumber & " to unit account # " & sToAccountNumber & " on " & Date.Today.ToShortDateString & " by " & gUsr.DisplayFL & ".  Reason: " & sReason

                    ' The original is reversed before the notes are saved and the copy is posted,
                    ' so a failed reversal returns without recording anything.
                    If tran.ReverseEntryForTransfer(tran.PostingDate, "TRANSFER TO " & sToAccountNumber & " ON " & Date.Today.ToShortDateString & " by " & gUsr.DisplayFL, sError) = False Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Return
                    End If

                    ' The first save records the note on the target account, since RefID was set
                    ' to newTran.UnitAccountID.
                    cNote.Save(sError, 0)

                    ' Resetting NoteID to 0 before the second save makes it store a new note
                    ' rather than overwrite the first; RefID now points to the source account.
                    cNote.NoteID = 0
                    cNote.RefID = tran.UnitAccountID
                    cNote.Save(sError, 0)
                    ' Posting the copy is the last step, after the source is reversed and both
                    ' notes are saved; on failure the error is shown and the grid is not reloaded.
                    If newTran.Post(sError, DT) = False Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Return
                    End If
                End If

                ' Runs only when the picker returned OK, and it refreshes the grid even when the
                ' selected item was Nothing.
                ReloadThisTransactionAccount()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    Private Sub ViewCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewCheckToolStripMenuItem.Click
        If Me.gvmain.SelectedRowsCount > 0 Then

            ' Starts at -1 so a value the scalar query does not overwrite matches neither named
            ' bank and falls to Case Else.
            Dim nLockboxSource As Integer = -1
            Dim sql As String = ""
            Dim tran As Common_Objects.ARTransaction = CType(Me.ARTCollection.Item(Me.gvmain.GetSelectedRows(0)), Common_Objects.ARTransaction)

            sql = "EXEC GetAutoLockboxSource " & iNull(tran.ID, 1, True)

            Dim sError As String = ""
            DT.SelectScalarInteger(sql, nLockboxSource, sError)
            bDemoMode = My.Computer.Keyboard.CtrlKeyDown

            Select Case nLockboxSource

                Case Enums.AdvancedIntegrationBanks.PinPoint
                    bwViewCheckQUAVENO = New BackgroundWorker
                    bwViewCheckQUAVENO.WorkerSupportsCancellation = True
                    ' The selected transaction is passed to the worker as its argument, and the
                    ' worker starts before the status dialog opens.
                    bwViewCheckQUAVENO.RunWorkerAsync(ARTCollection(Me.gvmain.GetSelectedRows(0)))

                    fStatus = New frmStatus("Loading check from Columbia Bank.", True, False, False)
                    ' ShowDialog blocks this handler, so demo mode stays set until the status form
                    ' is closed.
                    fStatus.ShowDialog()

                Case Enums.AdvancedIntegrationBanks.Alliance
                    bwViewCheckELMENIA = New BackgroundWorker
                    bwViewCheckELMENIA.WorkerSupportsCancellation = True
                    bwViewCheckELMENIA.RunWorkerAsync(ARTCollection(Me.gvmain.GetSelectedRows(0)))

                    fStatus = New frmStatus("Loading check from ConnectLive!", True, False, False)
                    fStatus.ShowDialog()
                Case Else
                    ' Any other source looks up the bank from the transaction's debit AR account,
                    ' and only banks reporting IsBankIntegrationV1 get a check load.
                    Dim bank = CommonFunctions.GetBank(CommonFunctions.GetBankIdForDebitArAccount(tran.ID), DT)
                    If bank.IsBankIntegrationV1() Then
                        bwViewCheckIntegratedBank = New BackgroundWorker

                        ' This worker is not cancellable, unlike the other two, and no cancel
                        ' handler in this class targets it.
                        bwViewCheckIntegratedBank.WorkerSupportsCancellation = False
                        bwViewCheckIntegratedBank.RunWorkerAsync(ARTCollection(Me.gvmain.GetSelectedRows(0)))

                        fStatus = New frmStatus("Loading check", True, False, False)
                        fStatus.ShowDialog()
                    End If
            End Select

            bDemoMode = False
        End If
    End Sub

    Private Sub ViewCouponToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewCouponToolStripMenuItem.Click
        If Me.gvmain.SelectedRowsCount > 0 Then

            Dim nLockboxSource As Integer = -1
            Dim sql As String = ""
            Dim tran As Common_Objects.ARTransaction = CType(Me.ARTCollection.Item(Me.gvmain.GetSelectedRows(0)), Common_Objects.ARTransaction)

            sql = "EXEC GetAutoLockboxSource " & iNull(tran.ID, 1, True)

            Dim sError As String = ""
            DT.SelectScalarInteger(sql, nLockboxSource, sError)
            bDemoMode = My.Computer.Keyboard.CtrlKeyDown

            ' The same scalar is read here as a LockboxSources value, while the check handler
            ' compares it with AdvancedIntegrationBanks.
            Select Case CType(nLockboxSource, Enums.LockboxSources)
                ' None and any unlisted source do nothing; only the one listed source loads a
                ' coupon.
                Case Enums.LockboxSources.None
                Case Enums.LockboxSources.Alliance
                    bwViewCouponELMENIA = New BackgroundWorker
                    bwViewCouponELMENIA.WorkerSupportsCancellation = True
                    bwViewCouponELMENIA.RunWorkerAsync(ARTCollection(Me.gvmain.GetSelectedRows(0)))

                    fStatus = New frmStatus("Loading coupon from ConnectLive!", True, False, False)
                    fStatus.ShowDialog()
                Case Else
            End Select

            bDemoMode = False
        End If
    End Sub

    ''' <summary>
    ''' Raised by talbero's CancelWaitThread event; it cancels only a worker that exists and is
    ''' still busy, then calls StatusForm_THREADSAFE.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        If bwViewCheckQUAVENO IsNot Nothing AndAlso bwViewCheckQUAVENO.IsBusy Then
            bwViewCheckQUAVENO.CancelAsync()
            StatusForm_THREADSAFE()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CancelWaitThread, for elmenia's event and its own check worker.
    ''' </summary>
    Private Sub CancelWaitThreadELMENIA() Handles elmenia.CancelWaitThread
        If bwViewCheckELMENIA IsNot Nothing AndAlso bwViewCheckELMENIA.IsBusy Then
            bwViewCheckELMENIA.CancelAsync()
            StatusForm_THREADSAFE()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles tsbDeposits.ItemClick
        ' Opens the deposit selector for the current unit account; the grid is not reloaded
        ' afterwards.
        Dim fDeposit As New frmSelectItemsForDeposit(mCurUnitAccount.ID)

        fDeposit.ShowDialog()
    End Sub

    Private Sub ReturnedItemWizardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReturnedItemWizardToolStripMenuItem.Click
        If Me.gvmain.SelectedRowsCount > 0 Then
            Dim selectedART = CType(ARTCollection(Me.gvmain.GetSelectedRows()(0)), ARTransaction)
            ' Items already reversed are refused, and so are items that are themselves reversals
            ' (ReversalID above zero), before the wizard opens.
            If selectedART.Reversed Then
                MsgBox("This item has already been reversed and cannot be used in the Returned Item Wizard.", MsgBoxStyle.Exclamation, "Item Already Reversed")
                Return
            ElseIf selectedART.ReversalID > 0 Then
                MsgBox("This item is a reversal and cannot be used in the Returned Item Wizard.", MsgBoxStyle.Exclamation, "Item Is Reversal")
                Return
            End If

            Dim ReturnedItemWizard = New frmNFSWizard(selectedART, mCurUnitAccount)
            Dim rwResult = ReturnedItemWizard.ShowDialog()
            ' Only an OK result reloads the account, so closing the wizard without it leaves the
            ' grid as it was.
            If rwResult = DialogResult.OK Then
                ReloadThisTransactionAccount()
            End If
        End If

    End Sub

    Private Sub frmTransactionAccount_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmTransactionAccount_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
    End Sub

    Private Sub frmTransactionAccount_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A negative mRowToSelect means no row was asked for; otherwise the row is selected,
        ' focused and scrolled into view only if data exists and RowVisibility allows it.
        If mRowToSelect > -1 Then
            Try
                If SourceDT IsNot Nothing AndAlso SourceDT.Rows.Count > 0 Then
                    If RowVisibility(mRowToSelect) Then
                        Me.gvmain.SelectRow(mRowToSelect)
                        Me.gvmain.FocusedRowHandle = mRowToSelect
                        Me.gvmain.MakeRowVisible(mRowToSelect)
                    End If
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub frmTransactionAccount_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Skipped while mbFormLoading is set, so size changes made during loading are not saved as
        ' user settings.
        If Not mbFormLoading Then
            SaveSettings()
        End If
    End Sub

End Class
