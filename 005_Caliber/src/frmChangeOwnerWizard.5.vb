' Finishes the change-of-ownership wizard when Finish is clicked: it closes the old unit account
' at the escrow date, opens the new one, and moves owners, accounting transactions, violations and
' maintenance problems across to it. Each grid row carries its business object in its Tag, and
' those objects are saved in a fixed order while a status-bar caption and progress bar step from
' 10 to 100. The accounting stage first gathers every TransferTransaction from
' mARTAcctTransactions. It then decides whether applied interest should be reversed too, posts
' each transfer by its type, and finally relinks applied interest from old transaction IDs to new
' ones. A single string, xDir, is passed to most save and query calls, and its contents are shown
' to the user when a call reports failure.
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports DevExpress.XtraCharts
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraSpellChecker
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraEditors.Repository
Imports System.IO.Path
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Save Functions "
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Dim xSQL As String
        ' Settings are saved before the closed-period confirmation, so they persist even if the
        ' user backs out at the next step.
        SaveSettings()
        xSQL = ""
        ' A False result ends the handler before anything reaches the database.
        If Not ConfirmClosedPeriodPosting() Then
            Exit Sub
        End If
        Dim xUnitID As Integer = gCore.CurrentUnitFull.UnitID
        Dim xErr As String
        Dim xDir As String
        Dim ltransferArs As New ArrayList

        ' Update the description of the old AR transactions
        For Each sRow As DataGridViewRow In dgOldTransactions.Rows
            ' Only rows whose Tag holds an ARTransaction are written back; any other row in the
            ' old-transactions grid is skipped.
            If TypeOf sRow.Tag Is Common_Objects.ARTransaction Then
                ' Update the transaction with the new description
                Dim xParams As New ArrayList
                Dim trans As Common_Objects.ARTransaction = CType(sRow.Tag, Common_Objects.ARTransaction)
                xParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, trans.ID, "@ARTransactionID", ParameterDirection.Input, 0))
                xParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, trans.Description, "@Description", ParameterDirection.Input, 0))
                xParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                ' ToArray with an element type turns the untyped ArrayList into a real
                ' OleDbParameter array, which the cast then accepts.
                Dim xPars() As OleDb.OleDbParameter = CType(xParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
                ' These description updates are committed before the new-owner and account-number
                ' checks below, so they remain written even if one of those checks exits the
                ' handler.
                DT.ExecuteSP("[UpdateARTransactionText]", xPars, "")
            End If
        Next
        ' Link the transfers
        For Each xTr As TAcctTransactions In mARTAcctTransactions
            For x As Integer = 0 To xTr.OldTAcctTransactions.Count - 1
                If TypeOf xTr.OldTAcctTransactions(x) Is TransferTransaction Then
                    ltransferArs.Add(xTr.OldTAcctTransactions(x))
                End If
            Next
            For y As Integer = 0 To xTr.NewTAcctTransactions.Count - 1
                If TypeOf xTr.NewTAcctTransactions(y) Is TransferTransaction Then
                    ltransferArs.Add(xTr.NewTAcctTransactions(y))
                End If
            Next
        Next

        ' Go ahead and end the old account
        xDir = ""

        ' At least one new contact row is required, because the old owner links are deleted later
        ' and the new contacts replace them.
        If dgNewContacts.Rows.Count = 0 Then
            MsgBox("You must first add the new owner before you can continue.", MsgBoxStyle.Exclamation, "New Owner Missing")
            Exit Sub
        End If

        If txtNewAccountNumber.Text.Trim = "" Then
            MsgBox("You must first enter an account number for the new Unit Account.", MsgBoxStyle.Information, "No Account Number")
            txtNewAccountNumber.Focus()
            Exit Sub
        End If

        ' Each progress update is wrapped in BeginUpdate/EndUpdate on Bar3, so the caption and the
        ' bar value repaint together.
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Creating new unit account..."
        Me.pbMain.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

        Me.pbMain.EditValue = 10
        Me.Bar3.EndUpdate()

        ' Set expire date of old account and save it
        oldUnitAccount.EndDate = dpDateOfEscrow.Value.Date
        oldUnitAccount.IsCurrent = 0
        ' The old account is saved first; its ID is what the ACH deactivation, owner-link deletion
        ' and reversal postings below are keyed on.
        oldUnitAccount.Save(xDir)

        ' Set start date of new account and save it
        newUnitAccount.StartDate = dpDateOfEscrow.Value.Date
        newUnitAccount.IsCurrent = 1
        newUnitAccount.AccountNumber = txtNewAccountNumber.Text
        newUnitAccount.Unit = oldUnitAccount.Unit
        newUnitAccount.UnitID = oldUnitAccount.UnitID
        newUnitAccount.GroupID = oldUnitAccount.GroupID
        newUnitAccount.ClientID = oldUnitAccount.ClientID
        ' The account type is set to a fixed value rather than copied from the old account, unlike
        ' the unit, group, client and AR basis above.
        newUnitAccount.AccountType = 0
        newUnitAccount.ARBasis = oldUnitAccount.ARBasis
        newUnitAccount.OfficialDeedNames = txtOfficialDeedNames.Text
        newUnitAccount.SecurityCode = txtSecurityCode.Text

        ' Both ACH updates filter on the old account's ID, so definitions and plans on any other
        ' account are left untouched.
        If chkDeactivateACH.Checked Then
            ' Deactivate any ACH definitions associated with the account
            xSQL = "UPDATE ACHDefinitions SET IsActive = 0, LastModified = getdate(), ModifiedBy = " & iNull(gUsr.RefID, 1) & " WHERE UnitAccountID = " & iNull(oldUnitAccount.ID, 1)
            DT.ExecuteSQL(xSQL, xDir, Nothing)

            ' Deactivate any ACH payment plans associated with the account
            xSQL = "UPDATE ACHPaymentPlans SET IsActive = 0, LastModified = getdate(), ModifiedBy = " & iNull(gUsr.RefID, 1) & " WHERE UnitAccountID = " & iNull(oldUnitAccount.ID, 1)
            DT.ExecuteSQL(xSQL, xDir, Nothing)
        End If

        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Saving change of ownership document..."

        Me.pbMain.EditValue = 20
        Me.Bar3.EndUpdate()

        xDir = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

        If Not Directory.Exists(xDir & "temp") Then Directory.CreateDirectory(xDir & "temp")

        Dim oDoc As New CommonClasses.Document
        Dim xFile As String = xDir & "temp\tmpReview.txt"
        ' FileMode.Create overwrites any tmpReview.txt left by an earlier run, so only the current
        ' review text ends up in the file.
        Dim fs As New FileStream(xFile, FileMode.Create)
        Dim sw As New StreamWriter(fs)

        ' StringSplitOptions.None keeps blank lines; for example, "A" + vbNewLine + vbNewLine +
        ' "B" splits into "A", "" and "B", and WriteLine writes all three lines back out.
        Dim xLines() As String = ReviewText.Split(New String() {vbNewLine}, StringSplitOptions.None)

        For x As Integer = 0 To xLines.Length - 1
            sw.WriteLine(xLines(x))
        Next
        ' Closing the StreamWriter also closes the FileStream beneath it, so the file is released
        ' before the document objects point at it.
        sw.Close()
        xDir = ""
        ' Add the change of ownership document
        ' First we add the document to the new account
        oDoc.CreatedBy = gUsr.RefID
        oDoc.AddedBy = gUsr.FirstName & " " & gUsr.LastName
        oDoc.DocTitle = "Change of Ownership Record"
        oDoc.DocPath = xFile
        ' The extension is the text after the last dot; for "...\temp\tmpReview.txt" this gives
        ' "txt".
        oDoc.Extension = xFile.Substring(xFile.LastIndexOf(".") + 1)
        oDoc.ItemID = 0
        oDoc.ItemType = Enums.ObjectTypes.ctReportGen
        oDoc.State = Enums.ObjectStates.Detail
        ' The same review file is attached to both accounts: oDoc to the new account here, and
        ' oDoc2 to the old account after coupon queuing.
        newUnitAccount.Documents.Add(oDoc)

        ' The new account must be saved before coupons, contacts, violations and the new-side
        ' postings, since each of those reads newUnitAccount.ID afterwards.
        newUnitAccount.Save(xDir)

        ' Now we add the same document to the old account
        Dim oDoc2 As New CommonClasses.Document
        oDoc2.CreatedBy = gUsr.RefID
        oDoc2.AddedBy = gUsr.FirstName & " " & gUsr.LastName
        oDoc2.DocTitle = "Change of Ownership Record"
        oDoc2.DocPath = xFile
        oDoc2.Extension = xFile.Substring(xFile.LastIndexOf(".") + 1)
        oDoc2.ItemID = 0
        oDoc2.ItemType = Enums.ObjectTypes.ctReportGen
        oDoc2.State = Enums.ObjectStates.Detail


        ' With AndAlso, coupon creation runs only when the checkbox is ticked; if it then returns
        ' False, the text in xDir is shown as an informational message and the wizard continues.
        If chkQueueCoupons.Checked AndAlso Not CreateQueuedCoupons(newUnitAccount.ClientID, newUnitAccount.ID, xDir) Then
            MsgBox("Coupon Creation: " & xDir, MsgBoxStyle.Information, gBrandName)
        End If

        oldUnitAccount.Documents.Add(oDoc2)

        oldUnitAccount.Save(xDir)

        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Creating new owner/occupant records..."

        Me.pbMain.EditValue = 30
        Me.Bar3.EndUpdate()

        ' Now we save the new property owner(s)
        For Each nRow As DataGridViewRow In dgNewContacts.Rows
            Dim cont As Common_Objects.UnitAccountContact
            cont = nRow.Tag
            cont.UnitAccount = newUnitAccount
            cont.Save(xDir)
        Next

        ' Delete the old property owner(s)
        xSQL = "DELETE FROM LinkMultiUnitOwnerToUnitAccount WHERE UnitAccountID = " & iNull(oldUnitAccount.ID, 1)
        DT.ExecuteSQL(xSQL, xDir, Nothing)

        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Posting accounting transactions..."

        Me.pbMain.EditValue = 40
        Me.Bar3.EndUpdate()

        Dim xCount As Integer = 0
        Dim xOther As Integer = 0
        Dim xProcessed As Integer = 0
        Dim xAppliedPayments As New ArrayList

        Dim dsAppliedInterest As New DataSet
        xSQL = "EXEC [GetAppliedInterestsByUnitAccountID] " & iNull(oldUnitAccount.ID, 1)
        DT.SelectFill(xSQL, "AppliedInterest", dsAppliedInterest, "")


        ' Now let's ask if interest transactions should be reversed as well...
        Dim xInterestExists As Boolean = False

        ' The loop stops at the first Prorated or Reversal transfer whose original transaction has
        ' applied interest that is not itself in the transfer list. For example, if two interest
        ' rows come back and both interest transactions are also being transferred, xCt drops from
        ' 2 to 0 and the flag is cleared. If the lookup query fails, the message is shown and the
        ' flag stays True.
        For Each Tr As TransferTransaction In ltransferArs
            Select Case Tr.Type
                Case TransferTransaction.TransferTypes.Prorated
                    xInterestExists = Tr.ARTransaction.InterestHasBeenApplied
                    If xInterestExists Then
                        xSQL = "EXEC GetAppliedInterestTransactions " & iNull(Tr.ARTransaction.ID, 1)
                        Dim dsAIT As New DataSet
                        If Not DT.SelectFillDataset(xSQL, "AIT", dsAIT, xDir) Then
                            MsgBox(xDir, MsgBoxStyle.Exclamation, gBrandName)
                        ElseIf dsAIT.Tables("AIT").Rows.Count = 0 Then
                            xInterestExists = False
                        Else
                            Dim xCt As Integer = dsAIT.Tables("AIT").Rows.Count
                            For Each r As DataRow In dsAIT.Tables("AIT").Rows
                                ' Make sure the transaction is in this list before reversing
                                For Each xTr2 As TransferTransaction In ltransferArs
                                    If xTr2.ARTransaction.ID = iNull(r("InterestARTransactionID")) Then xCt -= 1
                                Next
                            Next
                            If xCt = 0 Then xInterestExists = False
                        End If
                    End If
                ' This branch applies the same interest test as the Prorated branch above.
                Case TransferTransaction.TransferTypes.Reversal
                    xInterestExists = Tr.ARTransaction.InterestHasBeenApplied
                    If xInterestExists Then
                        xSQL = "EXEC GetAppliedInterestTransactions " & iNull(Tr.ARTransaction.ID, 1)
                        Dim dsAIT As New DataSet
                        If Not DT.SelectFillDataset(xSQL, "AIT", dsAIT, xDir) Then
                            MsgBox(xDir, MsgBoxStyle.Exclamation, gBrandName)
                        ElseIf dsAIT.Tables("AIT").Rows.Count = 0 Then
                            xInterestExists = False
                        Else
                            Dim xCt As Integer = dsAIT.Tables("AIT").Rows.Count
                            For Each r As DataRow In dsAIT.Tables("AIT").Rows
                                ' Make sure the transaction is in this list before reversing
                                For Each xTr2 As TransferTransaction In ltransferArs
                                    If xTr2.ARTransaction.ID = iNull(r("InterestARTransactionID")) Then xCt -= 1
                                Next
                            Next
                            If xCt = 0 Then xInterestExists = False
                        End If
                    End If
            End Select
            If xInterestExists Then Exit For
        Next

        ' The question is asked only when interest was found; answering No clears the flag, and
        ' the cleared flag is what later reaches ReverseEntry as its third argument.
        If xInterestExists AndAlso MsgBox("There are interest transactions associated with one or more of the transactions being reversed/transferred.  Do you want to reverse interest as well.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Reverse") = MsgBoxResult.No Then xInterestExists = False

        ' Now we iterate through all the transfers
        For Each xTr As TransferTransaction In ltransferArs
            Dim xTrans As Common_Objects.ARTransaction = xTr.ARTransaction

            ' Every transfer is rebased onto the new account's client and that client's AR basis
            ' before its type is examined, so the copied transactions below inherit these values.
            xTrans.ClientID = newUnitAccount.ClientID
            xTrans.ARBasis = GetClientARBasis(xTrans.ClientID)
            xOther += 1
            Me.Bar3.BeginUpdate()
            Me.sbMain.Caption = "Posting accounting transactions... (" & xOther & " of " & ltransferArs.Count & ")"

            ' VB's / is floating-point division, so the bar moves from 40 toward 80. With four
            ' transfers, the second sets 40 + 80/4 = 60, and the last sets 80.
            Me.pbMain.EditValue = 40 + (40 * xOther) / ltransferArs.Count
            Me.Bar3.EndUpdate()

            Select Case xTr.Type
                Case TransferTransaction.TransferTypes.Prorated
                    ' The original ID is kept on the transfer because the applied-interest
                    ' relinking after this loop passes it to TransferAppliedInterest.
                    xTr.OriginalTransactionID = xTr.ARTransaction.ID
                    Dim xOriginalTransactionID As Integer = xTrans.ID
                    Dim xType As Enums.PostingCodeTypes = xTrans.PostingCode.Type
                    Dim xReversingTrans As New Common_Objects.ARTransaction
                    Dim xAmt As Decimal = IIf(xTr.ARTransaction.PostingCode.Type = Enums.PostingCodeTypes.Credit, xTr.Amount * -1, xTr.Amount) + xTrans.Amount
                    xReversingTrans.Amount = xTrans.Amount
                    xReversingTrans.ARBasis = xTrans.ARBasis
                    xReversingTrans.ClientID = xTrans.ClientID
                    xReversingTrans.Description = xTrans.Description
                    xReversingTrans.IsInterest = xTrans.IsInterest
                    xReversingTrans.PaymentType = xTrans.PaymentType
                    xReversingTrans.PostingCode = xTrans.PostingCode
                    xReversingTrans.PostingCodeID = xTrans.PostingCodeID
                    xReversingTrans.PostingDate = xTr.PostingDate
                    xReversingTrans.RefNumber = xTrans.RefNumber
                    xReversingTrans.Source = Enums.TransactionSources.None
                    xReversingTrans.TAcctID = xTrans.TAcctID
                    xReversingTrans.UnitAccountID = oldUnitAccount.ID
                    xReversingTrans.Description = xTr.Description
                    xReversingTrans.SupportingText = xTr.Note
                    xReversingTrans.CostCenterID = xTrans.CostCenterID
                    xReversingTrans.PostingCode.CostCenterID = xTrans.CostCenterID
                    xTrans.Amount = xAmt
                    ' The original is reversed on the transfer's ReversalDate. Only when that
                    ' reversal succeeds is the copy posted back to the old account, and only if
                    ' its amount is non-zero.
                    If xTrans.ReverseEntry(DT, xTr.ReversalDate, xInterestExists, "Change of Ownership", xDir, False, False) Then
                        xTrans = New Common_Objects.ARTransaction
                        xTrans.ChangedID = xOriginalTransactionID
                        If xReversingTrans.Amount <> 0 Then
                            Dim TransResult As New TransactionProcess(xReversingTrans.CostCenterID)
                            TransResult.Amount = xTr.Amount
                            TransResult.ARTransactions.Add(xReversingTrans)
                            TransResult.Description = xReversingTrans.Description
                            TransResult.PostingCode = xReversingTrans.PostingCode
                            TransResult.PostingDate = xReversingTrans.PostingDate.ToShortDateString
                            TransResult.Source = CaliberData.GeneralLedgerEntry.GLSources.None
                            ' xProcessed is incremented when PostAR returns False, and xCount when
                            ' it returns True; every posting branch below follows the same rule.
                            If Not TransResult.PostAR(DT, 0, xDir, False) Then
                                xProcessed += 1
                            Else
                                xCount += 1
                            End If
                        End If
                    End If
                    If xTrans.ID > 0 Then
                        xSQL = "EXEC ClearAppliedPaymentsByARTransactionID " & iNull(xTrans.ID, 1) & "," & dNull(xTr.PostingDate, 1) & "," & iNull(gUsr.RefID, 0)
                        DT.ExecuteSQL(xSQL, "", Nothing)
                    End If
                    Dim xTransNew As New Common_Objects.ARTransaction
                    ' A credit posting code makes the new-account amount negative, so a transfer
                    ' of 30 becomes -30. TransactionProcess.Amount, however, receives the unsigned
                    ' 30.
                    xTransNew.Amount = IIf(xReversingTrans.PostingCode.Type = Enums.PostingCodeTypes.Credit, xTr.Amount * -1, xTr.Amount)
                    xTransNew.ARBasis = xReversingTrans.ARBasis
                    xTransNew.ClientID = xReversingTrans.ClientID
                    xTransNew.Description = xReversingTrans.Description
                    xTransNew.IsInterest = xReversingTrans.IsInterest
                    xTransNew.PaymentType = xReversingTrans.PaymentType
                    xTransNew.PostingCode = xReversingTrans.PostingCode
                    xTransNew.PostingCodeID = xReversingTrans.PostingCodeID
                    xTransNew.PostingDate = xTr.PostingDate
                    xTransNew.RefNumber = xReversingTrans.RefNumber
                    xTransNew.Source = Enums.TransactionSources.None
                    xTransNew.TAcctID = xReversingTrans.TAcctID
                    xTransNew.UnitAccountID = newUnitAccount.ID
                    xTransNew.SupportingText = xTr.Note
                    xTransNew.CostCenterID = xReversingTrans.CostCenterID
                    xTransNew.PostingCode.CostCenterID = xReversingTrans.CostCenterID
                    Dim TransResult2 As New TransactionProcess(xTransNew.CostCenterID)
                    TransResult2.Amount = xTr.Amount
                    TransResult2.ARTransactions.Add(xTransNew)
                    TransResult2.Description = xTransNew.Description
                    TransResult2.PostingCode = xTransNew.PostingCode
                    TransResult2.PostingDate = xTransNew.PostingDate.ToShortDateString
                    TransResult2.Source = CaliberData.GeneralLedgerEntry.GLSources.None
                    If Not TransResult2.PostAR(DT, 0, xDir, False) Then
                        xProcessed += 1
                    Else
                        xCount += 1
                    End If
                    ' The new transaction's ID is read after PostAR. A value above zero marks this
                    ' transfer for the applied-interest relinking loop below.
                    xTr.NewTransactionID = xTransNew.ID
                Case TransferTransaction.TransferTypes.Reversal
                    ' A plain reversal dates both the reversal and the applied-payment clearing on
                    ' the transfer's PostingDate. The result of ReverseEntry is not checked here.
                    xTrans.ReverseEntry(DT, xTr.PostingDate, xInterestExists, "Change of Ownership", xDir, False, False)
                    xSQL = "EXEC ClearAppliedPaymentsByARTransactionID " & iNull(xTrans.ID, 1) & "," & dNull(xTr.PostingDate, 1) & "," & iNull(gUsr.RefID, 0)
                    DT.ExecuteSQL(xSQL, "", Nothing)
                Case TransferTransaction.TransferTypes.NewTransactionOld
                    xTrans.UnitAccountID = oldUnitAccount.ID
                    ' Setting the ID to 0 makes PostAR store the same transaction object as a new
                    ' record on the old account. The amount passed is the absolute value of the
                    ' transfer amount.
                    xTrans.ID = 0
                    Dim TransResult As New TransactionProcess(xTrans.CostCenterID)
                    TransResult.Amount = Math.Abs(xTr.Amount)
                    TransResult.ARTransactions.Add(xTrans)
                    TransResult.Description = xTrans.Description
                    TransResult.PostingCode = xTrans.PostingCode
                    TransResult.PostingDate = xTrans.PostingDate.ToShortDateString
                    TransResult.Source = CaliberData.GeneralLedgerEntry.GLSources.None
                    If Not TransResult.PostAR(DT, 0, xDir, False) Then
                        xProcessed += 1
                    Else
                        xCount += 1
                        ' A deposit item is added only when deposit slips are in use, the posting
                        ' code is a credit, and the amount is above zero. It also requires
                        ' GetOpenDepositID to return an ID greater than zero.
                        If gDepositSettings.UseDepositSlips And TransResult.PostingCode.Type = Enums.PostingCodeTypes.Credit And decNull(Math.Abs(xTr.Amount), 0) > 0 Then
                            Dim xDepositID As Integer = 0
                            xSQL = "EXEC GetOpenDepositID " & iNull(xTrans.ClientID, 1) & ", " & iNull(TransResult.PostingCode.DebitGLAcctID, 1) & ", " & iNull(gUsr.RefID, 1) & ", " & bNull(gDepositSettings.AllowMultiple, 1)
                            If DT.SelectScalarInteger(xSQL, xDepositID, xDir) AndAlso xDepositID > 0 Then
                                Dim aDItem As New Common_Objects.DepositItem
                                aDItem.Amount = Math.Abs(xTr.Amount)
                                aDItem.CheckNumber = xTrans.RefNumber
                                aDItem.DepositID = xDepositID
                                ' The deposit item is tied to the posted entry through
                                ' TransResult.TokenID, which is read after PostAR has run.
                                aDItem.GLTransactionID = TransResult.TokenID
                                aDItem.Payer = oldUnitAccount.PrimaryContact.DisplayName
                                aDItem.Save(xDir)
                            End If
                        End If
                    End If
                Case TransferTransaction.TransferTypes.NewTransactionNew
                    xTrans.UnitAccountID = newUnitAccount.ID
                    ' This is the same as the NewTransactionOld branch, except that the record
                    ' goes to the new account and the deposit payer is the new account's primary
                    ' contact.
                    xTrans.ID = 0
                    Dim TransResult As New TransactionProcess(xTrans.CostCenterID)
                    TransResult.Amount = Math.Abs(xTr.Amount)
                    TransResult.ARTransactions.Add(xTrans)
                    TransResult.Description = xTrans.Description
                    TransResult.PostingCode = xTrans.PostingCode
                    TransResult.PostingDate = xTrans.PostingDate.ToShortDateString
                    TransResult.Source = CaliberData.GeneralLedgerEntry.GLSources.None
                    If Not TransResult.PostAR(DT, 0, xDir, False) Then
                        xProcessed += 1
                    Else
                        xCount += 1
                        If gDepositSettings.UseDepositSlips And TransResult.PostingCode.Type = Enums.PostingCodeTypes.Credit And decNull(Math.Abs(xTr.Amount), 0) > 0 Then
                            Dim xDepositID As Integer = 0
                            xSQL = "EXEC GetOpenDepositID " & iNull(xTrans.ClientID, 1) & ", " & iNull(TransResult.PostingCode.DebitGLAcctID, 1) & ", " & iNull(gUsr.RefID, 1) & ", " & bNull(gDepositSettings.AllowMultiple, 1)
                            If DT.SelectScalarInteger(xSQL, xDepositID, xDir) AndAlso xDepositID > 0 Then
                                Dim aDItem As New Common_Objects.DepositItem
                                aDItem.Amount = Math.Abs(xTr.Amount)
                                aDItem.CheckNumber = xTrans.RefNumber
                                aDItem.DepositID = xDepositID
                                aDItem.GLTransactionID = TransResult.TokenID
                                aDItem.Payer = newUnitAccount.PrimaryContact.DisplayName
                                aDItem.Save(xDir)
                            End If
                        End If
                    End If
                ' Refund transfers are listed but post nothing.
                Case TransferTransaction.TransferTypes.Refund
            End Select
        Next
        ' here we deal with the additional tasks associated with a reversal/transfer of an interest transaction
        For Each xTr As TransferTransaction In ltransferArs
            If xTr.ARTransaction.IsInterest = True And xTr.NewTransactionID > 0 Then
                For Each xTr2 As TransferTransaction In ltransferArs
                    If xTr2.NewTransactionID > 0 Then
                        'Take the original transaction ID that points to the old interest transaction and 
                        'transfer the reference from the old applied interest record to the new record.
                        'The combination of what was originally interest in this case will be represented as
                        'direct relationship to the transactions original AR transaction.
                        xSQL = "EXEC [TransferAppliedInterest] " & iNull(xTr2.OriginalTransactionID, 1) & "," & iNull(xTr2.NewTransactionID, 1) & "," & iNull(xTr.OriginalTransactionID, 1) & "," & iNull(xTr.NewTransactionID, 1) & "," & iNull(newUnitAccount.ID, 1)
                        DT.ExecuteSQL(xSQL, xDir, Nothing)
                    End If
                Next
            End If
        Next

        ' Close all the old violations and create new ones
        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Updating violation records..."

        Me.pbMain.EditValue = 80
        Me.Bar3.EndUpdate()

        For Each vRow As DataGridViewRow In dgNewViolations.Rows
            Dim vio As Common_Objects.Violation
            vio = vRow.Tag
            ' A violation with ClientID 0 has not been loaded in full, so it is reloaded from the
            ' database, and only the first returned row is used.
            If vio.ClientID = 0 Then
                xSQL = "EXEC LoadViolation " & iNull(vio.ViolationID, 1)
                Dim ds As New DataSet
                xErr = ""
                ' If that load fails, the handler stops with the cursor reset. The accounts,
                ' owners and postings completed above are not undone.
                If Not DT.SelectFill(xSQL, "OV", ds, xErr) Then
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox(xErr, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
                For Each dr As DataRow In ds.Tables("OV").Rows
                    vio.LoadViolationFromDataRow(dr)
                    Exit For
                Next
            End If
            Dim vAction As Common_Objects.ViolationAction
            vAction = New Common_Objects.ViolationAction
            ' The old ID is kept so that notes, pictures and records can be copied after the save.
            ' Zeroing ViolationID makes the save create a new violation on the new account.
            Dim xVioID As Integer = vio.ViolationID
            vio.UnitAccountID = newUnitAccount.ID
            vio.UnitID = newUnitAccount.UnitID
            vio.GroupID = newUnitAccount.GroupID
            vio.ClientID = newUnitAccount.ClientID
            vio.ViolationID = 0
            vAction = New Common_Objects.ViolationAction
            ' The action text embeds the lower-cased name of the violation's status enum value.
            vAction.Action = "Created " & [Enum].GetName(GetType(Enums.ViolationStatuses), vio.Status).ToString.ToLower & " violation (change of ownership)."
            vAction.ActionDate = Now
            vAction.ActionType = Enums.ViolationActions.Created
            vAction.Author = gUsr.DisplayFL
            vAction.Printed = False
            vAction.RefType = Enums.ViolationActionReferenceTypes.None
            vAction.RefID = 0
            vAction.Source = Common_Objects.Violation.ViolationSources.System
            vAction.StageID = 0
            vAction.TemplateID = 0
            vAction.TemplateName = ""
            vio.Actions.Add(vAction)
            vio.Save(xDir, True)
            ' vio.ViolationID is read after the save, so the copy goes from the old violation to
            ' the newly created one.
            xSQL = "EXEC CopyNotesPicsAndRecs 0, " & iNull(xVioID, 1) & ", " & iNull(vio.ViolationID, 1)
            DT.ExecuteSQL(xSQL, xDir, Nothing)
        Next

        For Each vRow As DataGridViewRow In dgOldViolations.Rows
            Dim vio As Common_Objects.Violation
            vio = vRow.Tag

            ' Create a viol. action
            Dim vAction As Common_Objects.ViolationAction
            vAction = New Common_Objects.ViolationAction
            vAction.Action = "Violation closed (change of ownership)"
            ' Closing actions are dated on the escrow date, not the current time used for the
            ' Created actions above.
            vAction.ActionDate = dpDateOfEscrow.Value.Date
            vAction.ActionType = Enums.ViolationActions.Closed
            vAction.Author = gUsr.DisplayFL
            vAction.Source = Common_Objects.Violation.ViolationSources.System
            vAction.ViolationID = vio.ViolationID
            vAction.TemplateName = ""
            vio.Actions.Add(vAction)
            ' Set violation status to closed
            vio.Status = Enums.ViolationStatuses.Closed
            ' save the viol. status
            If Not vio.SaveViolationStatus(xDir) Then MsgBox(xDir, MsgBoxStyle.Information, gBrandName)

            ' save the viol. action
            If Not vAction.Save(DT, xDir) Then MsgBox(xDir, MsgBoxStyle.Information, gBrandName)

        Next

        ' Create/close maintenance problems
        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Updating maintenance records..."

        Me.pbMain.EditValue = 90
        Me.Bar3.EndUpdate()

        Dim nProblemList As New ArrayList

        ' The IDs of problems shown in the new-maintenance grid are collected once each. Old
        ' problems whose IDs appear here are left open.
        For Each vRow As DataGridViewRow In dgNewMaintenance.Rows
            Dim prob As Common_Objects.MaintenanceProblem
            prob = vRow.Tag

            Dim vAction As New Common_Objects.ProblemAction
            Dim xProbID As Integer

            xProbID = prob.ProblemID

            If Not nProblemList.Contains(xProbID) Then
                nProblemList.Add(xProbID)

            End If

        Next

        For Each vRow As DataGridViewRow In dgOldMaintenance.Rows
            Dim Problem As Common_Objects.MaintenanceProblem
            Problem = vRow.Tag
            ' For example, if the old grid holds problems 5 and 7 and the new grid holds 7, only
            ' problem 5 receives a closing action and is cancelled.
            If Not nProblemList.Contains(Problem.ProblemID) Then
                ' Create a problem action
                Dim vAction As Common_Objects.ProblemAction
                vAction = New Common_Objects.ProblemAction
                vAction.Action = "Maintenance problem closed (change of ownership)"
                vAction.ActionDate = dpDateOfEscrow.Value.Date
                vAction.ActionType = Enums.MaintenanceActions.Closed
                vAction.Author = gUsr.DisplayFL
                vAction.Source = Common_Objects.Violation.ViolationSources.System
                vAction.ProblemID = Problem.ProblemID
                vAction.Save(xDir)
                ' If no cancelled status is found, the status ID and text are left unchanged, but
                ' BaseStatus is still set to Cancelled.
                Dim xNewStat As ProblemStatus = FirstCancelledStatus()
                If xNewStat IsNot Nothing Then
                    Problem.ProblemStatusID = xNewStat.StatusID
                    Problem.ProblemStatusText = xNewStat.Status
                End If

                Problem.BaseStatus = Enums.MaintenanceStatuses.Cancelled
                Problem.Save(xDir)
            End If
        Next

        ' Clean up applied payments on reversed transactions
        xSQL = "[FixAppliedPaymentsOnReversedTransactions]"
        DT.ExecuteSQL(xSQL, "", Nothing)

        ' A vacant unit is marked occupied, with the escrow date recorded as the vacancy change
        ' date.
        If gCore.CurrentUnit.Vacant Then
            gCore.CurrentUnit.Vacant = False
            gCore.CurrentUnit.VacancyChangeDate = dpDateOfEscrow.Value.ToShortDateString
        End If

        If srcAlert IsNot Nothing Then
            xSQL = "EXEC CleanUpREDSAlertData " & iNull(srcAlert.SourceID, 1) & ", " & iNull(newUnitAccount.ID, 1)
            DT.ExecuteSQL(xSQL, xDir, Nothing)
        End If

        ' Update the unit isRental flag
        gCore.CurrentUnit.IsHOARental = chkIsRental.Checked
        ' This save also stores the vacancy change made just above, because both changes are on
        ' the same CurrentUnit object.
        gCore.CurrentUnit.Save(xDir)

        ' Posted is raised before the completion message, so listeners run while the progress bar
        ' still shows 100.
        RaiseEvent Posted()

        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = "Complete"

        Me.pbMain.EditValue = 100
        Me.Bar3.EndUpdate()
        MsgBox("The change of ownership wizard is complete and new unit account has been saved.", MsgBoxStyle.Information, "Change Of Ownership Complete")
        Me.Bar3.BeginUpdate()
        Me.sbMain.Caption = ""

        Me.pbMain.EditValue = 0
        Me.pbMain.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.Bar3.EndUpdate()
        Me.Cursor = Cursors.Default
        Cursor.Show()
        ' Setting DialogResult closes the form when it is shown modally and returns OK to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
#End Region

End Class
