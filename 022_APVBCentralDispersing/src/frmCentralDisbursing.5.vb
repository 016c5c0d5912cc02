' Lets the central disbursing form reverse transfers that were already posted, and passes toolbar
' and popup clicks on to the form's other methods. The reversal handler asks Factory for the
' posted-transfers dialog, which returns a result code and a list of payments. For each chosen
' payment it reads the original ledger lines and gets a new transaction token. It then posts a
' balancing pair of reversing lines under that token, confirms the token, and then rolls back the
' disbursing invoice record. A failing step shows its error and stops the remaining payments, but
' accounts are still reloaded once any payment has been attempted.
Imports CaliberData
Imports ControlsLib
Imports EventFactory
Imports Abstracts
Imports APClasses
Imports Reports
Imports AlmeVo
Imports SharedObjects
Imports System.Data.OleDb
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports APApplicationLayer

Partial Public Class frmCentralDisbursing
    Inherits XtraForm

    Private Sub btnViewProcessedTransfers_Click(sender As Object, e As EventArgs) Handles btnViewProcessedTransfers.Click
        Try
            Dim tResult As Integer
            Dim tCDList As New ArrayList()

            ' tResult and tCDList are read afterwards, so the raised request is expected to set
            ' the dialog result and fill the list with CDPayment items; mDS is passed through
            ' unchanged.
            Factory.RaiseOpenPostedTransfersForm(tResult, tCDList, mDS)

            Dim tSQL As String = ""
            Dim tReloadAccounts As Boolean = False
            ' Nothing is reversed unless the dialog closed with OK; otherwise only the finally
            ' block runs.
            If tResult = DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                ' Lets the wait cursor paint before the database loop blocks the UI thread.
                Application.DoEvents()

                'Go Ahead and Reverse Each Disbursement
                For Each tCD As CDPayment In tCDList
                    ' Set as soon as one transfer is attempted. The Exit For paths below
                    ' leave the loop, so the reload still runs.
                    tReloadAccounts = True

                    'Create Reversing Entry
                    Dim tRevError As String = ""

                    'Get GL Entry
                    Dim tParams2 As ArrayList = New ArrayList
                    Dim tGLTransactionID As Integer = 0
                    ' Selects the ledger lines of the payment's original posting by its GL
                    ' transaction ID; they land in the GLE table of tEntries.
                    tParams2.Add(BuildParam.BuildParam(OleDbType.Integer, tCD.GLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0))
                    Dim tParams2Array As OleDbParameter() = tParams2.ToArray(GetType(OleDbParameter))
                    Dim tEntries As New DataSet
                    If DT.ExecuteSPFill("[LoadGLEntries]", tParams2Array, "GLE", tEntries, tRevError) = False Then
                        MsgBox(tRevError, vbExclamation, AlmeVo.Globals.gBrandName)
                        Exit For
                    End If

                    ' The fresh token becomes the transaction ID of both reversing lines, so they
                    ' form a separate transaction that can be confirmed or rolled back on its own.
                    tSQL = "EXEC GetTransactionConfirmationToken"
                    If Not DT.SelectScalarInteger(tSQL, tGLTransactionID, tRevError) Then
                        MsgBox(tRevError, vbExclamation, AlmeVo.Globals.gBrandName)
                        Exit For
                    End If

                    'Find the Transfer From Entry First
                    Dim tOriginalCredit As GeneralLedgerEntry = Nothing
                    Dim tOriginalDebit As GeneralLedgerEntry = Nothing
                    ' The first row whose Debit flag is false is kept as the original credit;
                    ' every row with Debit true replaces tOriginalDebit, so the last debit row
                    ' read before both are set is the one used. The scan stops once both exist.
                    For Each tRow As DataRow In tEntries.Tables("GLE").Rows
                        If xNullFunctions.bNull(tRow("Debit"), 0, True) = False And tOriginalCredit Is Nothing Then
                            tOriginalCredit = New GeneralLedgerEntry(tRow)
                        ElseIf xNullFunctions.bNull(tRow("Debit"), 0, True) Then
                            ' The original debit row is turned into its own reversing credit: same
                            ' account, Debit false, client -1, amount zeroed until the payment
                            ' amount is added below, and stamped with the new transaction ID.
                            tOriginalDebit = New GeneralLedgerEntry(tRow)
                            tOriginalDebit.AccountID = xNullFunctions.iNull(tRow("AccountID"), 0, True)
                            tOriginalDebit.Amount = 0
                            tOriginalDebit.ClientID = -1
                            tOriginalDebit.CostCenterID = 0
                            tOriginalDebit.Debit = False
                            tOriginalDebit.Description = "[REVERSAL] - " & xNullFunctions.sNull(tRow("Description"), 0, True)
                            tOriginalDebit.GLID = 0
                            tOriginalDebit.LongDescription = xNullFunctions.sNull(tRow("LongDescription"), 0, True)
                            tOriginalDebit.PostingDate = xNullFunctions.dNull(tRow("PostingDate"), 0, True)
                            tOriginalDebit.Source = GeneralLedgerEntry.GLSources.Expenses
                            tOriginalDebit.TransactionID = tGLTransactionID
                        End If
                        If Not tOriginalCredit Is Nothing And Not tOriginalDebit Is Nothing Then
                            Exit For
                        End If
                    Next

                    ' If no debit row was found, nothing is posted or rolled back for this payment
                    ' and the loop moves on to the next one.
                    If Not tOriginalDebit Is Nothing Then
                        'Do Reversing Entry
                        Dim tEntriesToPost As New ArrayList()
                        ' Reverses the original credit by debiting the payment's own account for
                        ' the full payment amount.
                        Dim tCreditEntry As New GeneralLedgerEntry
                        tCreditEntry.AccountID = tCD.AccountID
                        tCreditEntry.Amount = tCD.Amount
                        tCreditEntry.ClientID = -1
                        tCreditEntry.CostCenterID = 0
                        tCreditEntry.Debit = True
                        If Not tOriginalCredit Is Nothing Then
                            tCreditEntry.Description = "[REVERSAL] - " & tOriginalCredit.Description
                            tCreditEntry.PostingDate = tOriginalCredit.PostingDate
                        Else
                            ' The fallback description comes from tOriginalDebit, which already
                            ' carries the reversal prefix, so the prefix is not added twice.
                            tCreditEntry.Description = tOriginalDebit.Description
                            tCreditEntry.PostingDate = tOriginalDebit.PostingDate
                        End If
                        tCreditEntry.GLID = 0
                        If Not tOriginalCredit Is Nothing Then
                            tCreditEntry.LongDescription = tOriginalCredit.LongDescription
                        End If
                        tCreditEntry.Source = GeneralLedgerEntry.GLSources.Expenses
                        tCreditEntry.TransactionID = tGLTransactionID
                        tEntriesToPost.Add(tCreditEntry)

                        ' Makes the pair balance. For a payment of 250, the debit on tCD.AccountID
                        ' is 250 and the credit on the original debit account rises from 0 to 250.
                        tOriginalDebit.Amount += tCreditEntry.Amount

                        tEntriesToPost.Add(tOriginalDebit)

                        ' Both lines go out in one call, so they share the new transaction ID.
                        If DT.PostGLEntries(tEntriesToPost, tRevError) = False Then
                            MsgBox(tRevError, vbExclamation, AlmeVo.Globals.gBrandName)
                            Exit For
                        End If

                        ' Posting is not final until the token is confirmed. If confirmation
                        ' fails, the lines posted under this transaction ID are rolled back and
                        ' the loop stops whether or not the rollback succeeds.
                        If DT.ValidateAndConfirmToken(tGLTransactionID, False, tRevError) = False Then
                            tSQL = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(tGLTransactionID, 1, True)
                            If Not DT.ExecuteSQL(tSQL, tRevError, Nothing) Then
                                MsgBox("There was an error validating this transaction and it could not be rolled back.  " & tRevError, vbExclamation, AlmeVo.Globals.gBrandName)
                                Exit For
                            End If
                            MsgBox("There was an error validating this transaction and it has been rolled back.  The process will be aborted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit For
                        End If

                        'Rollback CD Invoice in database
                        Dim tDeleteError As String = ""

                        Dim tParams As New ArrayList
                        ' The invoice rollback runs only after the ledger reversal is confirmed,
                        ' and it passes the current user's RefID as the acting user.
                        tParams.Add(BuildParam.BuildParam(OleDbType.Integer, tCD.ID, "@CDInvoiceID", ParameterDirection.Input, 0))
                        tParams.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

                        Dim tParamsArray As OleDbParameter() = tParams.ToArray(GetType(OleDbParameter))

                        If DT.ExecuteSP("[RollBackCDInvoice]", tParamsArray, tDeleteError) = False Then
                            MsgBox(tDeleteError, vbExclamation, AlmeVo.Globals.gBrandName)
                            Exit For
                        End If
                    End If
                Next

                If tReloadAccounts Then
                    LoadAccounts()
                End If
            End If
        Catch ex As Exception
            ' Exceptions are shown instead of rethrown; reversals already confirmed for earlier
            ' payments in the list stay in place.
            MsgBox(ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
        Finally
            ' Runs on every path, including cancel and early exits, so the wait cursor is always
            ' cleared.
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Load, GotFocus and LostFocus all call BringToFront, so the form is pulled forward again
    ''' whenever it loses focus.
    ''' </summary>
    Private Sub frmCentralDisbursing_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        Me.BringToFront()
    End Sub

    Private Sub frmCentralDisbursing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BringToFront()
    End Sub

    Private Sub frmCentralDisbursing_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Me.BringToFront()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' The toolbar and popup handlers from here on hold no logic of their own; each one that has a
    ''' body forwards to a single form method.
    ''' </summary>
    Private Sub tsbViewDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbViewDX.ItemClick
        Open()
    End Sub

    Private Sub tsbPrintDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbPrintDX.ItemClick

    End Sub

    Private Sub tsbEditDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEditDX.ItemClick
        Edit()
    End Sub

    Private Sub tsbBatchJEDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbBatchJEDX.ItemClick
        BatchJE()
    End Sub

    Private Sub popMainClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popMainClose.ItemClick
        CloseForm()
    End Sub

    Private Sub popEditCentral_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popEditCentral.ItemClick
        CentralDisbursingSettings()
    End Sub

    Private Sub popEditVendorClient_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popEditVendorClient.ItemClick
        VendorClientAccountNumbers()
    End Sub

    Private Sub popViewPriorTransfer_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popViewPriorTransfer.ItemClick
        PriorTransferReports()
    End Sub
End Class
