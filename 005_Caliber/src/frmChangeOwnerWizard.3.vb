' Drives a step-by-step form that moves a unit account's data to a new account. On load it shows
' the contacts step, creates the new UnitAccount and fills the contacts, transaction-account,
' compliance and maintenance panels from stored procedures keyed on oldUnitAccount. Loaded
' contacts are attached to newUnitAccount, and transaction accounts fill a combo box plus the
' parallel mARTAcctArray list. Each account's transactions are queried once and then cached in
' mARTAcctTransactions, so later selections redraw from memory. oldUnitAccount must be set before
' the form loads, and curTAcct before LoadThisTransactionAccount runs.
Imports System.Data.OleDb
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.Constants
Imports Common_Objects.KBItem
Imports CommonClasses
Imports ControlsLib
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports SharedObjects.DateFunctions
Imports SharedObjects.Functions
Imports SharedObjects.Globals

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Detaches the ViolationSaved handler from the shared event factory. Once the form is closed,
    ''' the factory's delegate list then no longer references this form, and later saves do not call
    ''' into it.
    ''' </summary>
    Private Sub frmChangeOwnerWizard_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler EventFactory.Factory.ViolationSaved, AddressOf ViolationSaved

    End Sub

    ''' <summary>
    ''' Puts the wizard on its first step: Back and Finish disabled, Next enabled, and the contacts
    ''' panel filling the form. Its link label is shown in bold blue while the other step labels are
    ''' regular dark blue.
    ''' </summary>
    Private Sub frmChangeOwnerWizard_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.btnBack.Enabled = False
        Me.btnNext.Enabled = True
        Me.btnFinish.Enabled = False
        Me.pnlAccounting.Visible = False
        Me.pnlCompliance.Visible = False
        Me.pnlMaintenance.Visible = False
        Me.pnlReview.Visible = False
        Me.pnlContacts.Dock = DockStyle.Fill
        Me.pnlContacts.Visible = True
        Me.llOwnersOccupants.LinkColor = Color.Blue
        Me.llOwnersOccupants.Font = New Font(Me.llOwnersOccupants.Font, FontStyle.Bold)
        Me.llAccounting.LinkColor = Color.DarkBlue
        Me.llAccounting.Font = New Font(Me.llAccounting.Font, FontStyle.Regular)
        Me.llCompliance.LinkColor = Color.DarkBlue
        Me.llCompliance.Font = New Font(Me.llCompliance.Font, FontStyle.Regular)
        Me.llMaintenance.LinkColor = Color.DarkBlue
        Me.llMaintenance.Font = New Font(Me.llMaintenance.Font, FontStyle.Regular)
        Me.llReview.LinkColor = Color.DarkBlue
        Me.llReview.Font = New Font(Me.llReview.Font, FontStyle.Regular)
        ' curPanel records the visible step. newUnitAccount must exist before LoadPanels, because
        ' LoadOldContacts attaches every loaded contact to it.
        Me.curPanel = Me.pnlContacts
        Me.newUnitAccount = New UnitAccount
        Me.dpDateOfEscrow.Value = Today
        LoadPanels()
        chkLoadAllHistory.Enabled = True
        ' Alert details are loaded only when a source alert was given, and only after all panels
        ' have been filled.
        If srcAlert IsNot Nothing Then
            LoadAlertInfo()
        End If
        ' bloading is cleared as the very last step, after all panels and any alert info have been
        ' loaded.
        bloading = False
    End Sub

    ''' <summary>
    ''' Proposes a fresh account number, then loads contacts, transaction accounts, compliance and
    ''' maintenance data, all read from oldUnitAccount.
    ''' </summary>
    Private Sub LoadPanels()
        Me.txtNewAccountNumber.Text = GenerateNewAccountNumber()
        LoadOldContacts()
        LoadTransactionAccounts()
        LoadCompliance()
        LoadMaintenance()
    End Sub


    ''' <summary>
    ''' Copies the old account's contacts into dgOldContacts. A failed query leaves both contact
    ''' grids empty and, unlike the other loaders, shows no message.
    ''' </summary>
    Private Sub LoadOldContacts()
        Dim lsError As String = ""
        Dim loDataSet As New DataSet
        Dim lsSQL As String = ""
        dgOldContacts.Rows.Clear()
        dgNewContacts.Rows.Clear()
        lsSQL = "EXEC LoadUnitAccountContacts " & AlmeVo.xNullFunctions.iNull(oldUnitAccount.ID, 1)
        If DT.SelectFill(lsSQL, "Con", loDataSet, lsError) Then
            For Each loDatarow As DataRow In loDataSet.Tables("Con").Rows
                Dim loDGVRow As New DataGridViewRow
                Dim loContact As New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), loDatarow, False)
                Dim loUnitAccountContact As New UnitAccountContact
                loUnitAccountContact.UnitAccountContactID = AlmeVo.xNullFunctions.iNull(loDatarow("UnitAccountContactID"), 0)
                ' Each link is built against newUnitAccount, not oldUnitAccount, so the rows' tags
                ' already point at the account being created.
                loUnitAccountContact.UnitAccount = newUnitAccount
                loUnitAccountContact.Contact = loContact
                loUnitAccountContact.IsOwner = AlmeVo.xNullFunctions.bNull(loDatarow("IsOwner"))
                loUnitAccountContact.IsPrimary = AlmeVo.xNullFunctions.bNull(loDatarow("IsPrimary"))
                loUnitAccountContact.IsOccupant = AlmeVo.xNullFunctions.bNull(loDatarow("IsOccupant"))
                loUnitAccountContact.IsPrimaryOccupant = AlmeVo.xNullFunctions.bNull(loDatarow("IsPrimaryOccupant"))
                loUnitAccountContact.Is3rdParty = AlmeVo.xNullFunctions.bNull(loDatarow("Is3rdParty"))
                ' The tag keeps the full UnitAccountContact, including IsPrimaryOccupant and
                ' Is3rdParty, which have no visible column.
                loDGVRow.Tag = loUnitAccountContact
                ' Owner, primary and occupant columns show the character "ü" when the flag is set
                ' and an empty string otherwise.
                loDGVRow.CreateCells(dgOldContacts, loContact.DisplayName, IIf(loUnitAccountContact.IsOwner, "ü", ""), IIf(loUnitAccountContact.IsPrimary, "ü", ""), IIf(loUnitAccountContact.IsOccupant, "ü", ""))
                dgOldContacts.Rows.Add(loDGVRow)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Lists the client's transaction accounts in the combo box and mirrors each one, in the same
    ''' order, as an ID/name ComboObj in mARTAcctArray.
    ''' </summary>
    Private Sub LoadTransactionAccounts()
        Dim loDataSet As New DataSet
        Dim lsError As String = ""
        Dim liDefaultIndex As Integer = -1
        Dim lsSQL As String = ""
        Me.cboTransactionAccounts.Items.Clear()
        mARTAcctArray = New ArrayList
        lsSQL = "EXEC LoadClientTransactionAccounts " & AlmeVo.xNullFunctions.iNull(oldUnitAccount.ClientID, 1)
        If DT.SelectFill(lsSQL, "TA", loDataSet, lsError) Then
            For Each loDatarow As DataRow In loDataSet.Tables("TA").Rows
                Dim loTAcct As New TransactionAccount(loDatarow)
                If AlmeVo.xNullFunctions.bNull(loDatarow("IsDefault")) Then
                    ' Count is read before the Add, so it equals the index the default account is
                    ' about to get: with rows A, B (default), C it is 1. If several rows are
                    ' marked default, the last one wins.
                    liDefaultIndex = Me.cboTransactionAccounts.Items.Count
                End If
                Me.cboTransactionAccounts.Items.Add(loTAcct)
                Dim loChild As New SharedObjects.ComboObj(loTAcct.TAcctID, loTAcct.TAcctName)
                mARTAcctArray.Add(loChild)
            Next
        End If
        ' Selects the default account, else the first one; with no rows nothing is selected.
        If liDefaultIndex >= 0 Then
            Me.cboTransactionAccounts.SelectedIndex = liDefaultIndex
        ElseIf Me.cboTransactionAccounts.Items.Count > 0 Then
            Me.cboTransactionAccounts.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Shows curTAcct's transactions in the old and new grids. The first time an account is
    ''' selected, its transactions are queried and cached in mARTAcctTransactions; on later
    ''' selections both grids are rebuilt from that cache, including its NewTAcctTransactions list.
    ''' </summary>
    Private Sub LoadThisTransactionAccount()
        Dim loDatarow As DataRow
        Dim loDataSet As New DataSet
        Dim lsError As String = ""
        Dim lbHasChanged As Boolean = False
        Dim liTAcctID As Integer = curTAcct.TAcctID
        Dim lsSql As String = ""
        Dim ldBalance As Decimal = 0
        Dim loCurTAcctTrans As TAcctTransactions
        curTAcctTransactions = Nothing
        ' Linear search of the cache by TAcctID; curTAcctTransactions stays Nothing when this
        ' account has not been loaded yet.
        For Each loTAcctTrans As TAcctTransactions In mARTAcctTransactions
            If loTAcctTrans.TAcctID = liTAcctID Then
                loCurTAcctTrans = loTAcctTrans
                curTAcctTransactions = loCurTAcctTrans
                Exit For
            End If
        Next
        Dim liRowCnt As Integer = 0
        dgOldTransactions.Rows.Clear()
        dgNewTransactions.Rows.Clear()

        If curTAcctTransactions Is Nothing Then

            curTAcctTransactions = New TAcctTransactions(liTAcctID)
            ' The entry is cached only after both queries succeed, so if a query fails and the
            ' method returns, a later selection of this account queries again.
            dgOldTransactions.Rows.Clear()

            liTAcctID = curTAcct.TAcctID
            ' bLoadAllHistory chooses between the full-history procedure and the one whose name
            ' ends in Open. The result is cached, so changing the flag does not reload an account
            ' that is already cached.
            If bLoadAllHistory = True Then
                lsSql = "EXEC LoadUnitTransactionAccountDetailsCOO " & AlmeVo.xNullFunctions.iNull(oldUnitAccount.ID, 1) & ", " & AlmeVo.xNullFunctions.iNull(liTAcctID, 1)
            Else
                lsSql = "EXEC [LoadUnitTransactionAccountDetailsCOOOpen] " & AlmeVo.xNullFunctions.iNull(oldUnitAccount.ID, 1) & ", " & AlmeVo.xNullFunctions.iNull(liTAcctID, 1)
            End If


            If DT.SelectFill(lsSql, "Det", loDataSet, lsError) = False Then
                MsgBox(lsError, MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
            ' Refund links are read for the whole unit account, not just this transaction account,
            ' into a second table of the same DataSet.
            lsSql = "EXEC [GetRefundTransactionIDS] " & AlmeVo.xNullFunctions.iNull(oldUnitAccount.ID, 1)


            If DT.SelectFill(lsSql, "Refund", loDataSet, lsError) = False Then
                MsgBox(lsError, MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
            mARTAcctTransactions.Add(curTAcctTransactions)
            For Each loDatarow In loDataSet.Tables("Det").Rows
                Dim loARTrans As New ARTransaction(loDatarow, 1)
                Dim loDGVRow As New DataGridViewRow
                ' A transaction is flagged Refund if its ID appears as a RefundTransactionID, and
                ' Refunded if it appears as a RefundedTransactionID. One match is enough, hence
                ' the Exit For.
                Dim lRow() As System.Data.DataRow = loDataSet.Tables("Refund").Select("RefundTransactionID = " & AlmeVo.xNullFunctions.iNull(loARTrans.ID, 1))
                'Refund
                For Each row As DataRow In lRow
                    loARTrans.Refund = True
                    Exit For
                Next
                'Refunded
                lRow = loDataSet.Tables("Refund").Select("RefundedTransactionID = " & AlmeVo.xNullFunctions.iNull(loARTrans.ID, 1))
                For Each row As DataRow In lRow
                    loARTrans.Refunded = True
                    Exit For
                Next
                ' Only transactions that are not reversed and have no ReversalID are shown and
                ' cached. Skipped rows do not advance liRowCnt, so the alternating shades follow
                ' the visible rows.
                If (loARTrans.Reversed = False And loARTrans.ReversalID = Nothing) Then
                    liRowCnt = liRowCnt + 1
                    ' The balance column is a running sum of open amounts: open amounts 100 and
                    ' -40 show balances 100.00 and then 60.00.
                    ldBalance = ldBalance + loARTrans.OpenAmount
                    loDGVRow.Tag = loARTrans
                    If (loARTrans.Reversed = True Or loARTrans.ReversalID > 0) Then
                        If (liRowCnt Mod 2 = 0) Then
                            loDGVRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(244, 241, 132)
                        Else
                            loDGVRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(251, 248, 139)
                        End If
                        loDGVRow.ErrorText = "custom"
                    Else
                        ' A credit whose Amount differs from the row's AppliedAmount gets the red
                        ' shades, and a debit whose negated Amount differs gets the green ones. In
                        ' both cases ErrorText is set to "custom", and odd and even rows get
                        ' slightly different shades.
                        If (loARTrans.PostingCode.Type = PostingCodeTypes.Credit And loARTrans.Amount <> AlmeVo.xNullFunctions.decNull(loDatarow("AppliedAmount"), 0)) Then
                            If (liRowCnt Mod 2 = 0) Then
                                loDGVRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(194, 86, 95)
                            Else
                                loDGVRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(201, 93, 102)
                            End If
                            loDGVRow.ErrorText = "custom"
                        Else
                            If (loARTrans.PostingCode.Type = PostingCodeTypes.Debit And (-1 * loARTrans.Amount) <> AlmeVo.xNullFunctions.decNull(loDatarow("AppliedAmount"), 0)) Then
                                If (liRowCnt Mod 2 = 0) Then
                                    loDGVRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(124, 191, 114)
                                Else
                                    loDGVRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(131, 198, 121)
                                End If
                                loDGVRow.ErrorText = "custom"
                            End If
                        End If
                    End If
                    loDGVRow.CreateCells(dgOldTransactions, loARTrans.PostingDate.ToShortDateString, loARTrans.PostingCode, loARTrans.Description, loARTrans.RefNumber, FormatCurrency(loARTrans.Amount), FormatCurrency(loARTrans.OpenAmount), FormatCurrency(ldBalance))
                    dgOldTransactions.Rows.Add(loDGVRow)
                    ' Only displayed transactions go into OldTAcctTransactions, so the cached
                    ' branch never sees the rows filtered out above.
                    curTAcctTransactions.OldTAcctTransactions.Add(loARTrans)
                End If
            Next
        Else
            'load old
            For i As Integer = 0 To curTAcctTransactions.OldTAcctTransactions.Count - 1
                ' On the cached path, old ARTransactions are redrawn with the same filter and
                ' shading rules, but AppliedAmount now comes from the object instead of the data
                ' row.
                If TypeOf (curTAcctTransactions.OldTAcctTransactions(i)) Is ARTransaction Then
                    Dim loTrans As ARTransaction = CType(curTAcctTransactions.OldTAcctTransactions(i), ARTransaction)
                    Dim loDGVREOwRow As New DataGridViewRow
                    If (loTrans.Reversed = False And loTrans.ReversalID = Nothing) Then
                        liRowCnt = liRowCnt + 1
                        ldBalance = ldBalance + loTrans.OpenAmount
                        lbHasChanged = loTrans.ID
                        loDGVREOwRow.Tag = loTrans
                        If (loTrans.Reversed = True Or loTrans.ReversalID > 0) Then
                            If (liRowCnt Mod 2 = 0) Then
                                loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(244, 241, 132)
                            Else
                                loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(251, 248, 139)
                            End If
                            loDGVREOwRow.ErrorText = "custom"
                        Else
                            If (loTrans.PostingCode.Type = PostingCodeTypes.Credit And loTrans.Amount <> loTrans.AppliedAmount) Then
                                If (liRowCnt Mod 2 = 0) Then
                                    loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(194, 86, 95)
                                Else
                                    loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(201, 93, 102)
                                End If
                                loDGVREOwRow.ErrorText = "custom"
                            Else
                                If (loTrans.PostingCode.Type = PostingCodeTypes.Debit And (-1 * loTrans.Amount) <> loTrans.AppliedAmount) Then
                                    If (liRowCnt Mod 2 = 0) Then
                                        loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(124, 191, 114)
                                    Else
                                        loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(131, 198, 121)
                                    End If
                                    loDGVREOwRow.ErrorText = "custom"
                                End If
                            End If
                        End If


                        loDGVREOwRow.CreateCells(dgOldTransactions, loTrans.PostingDate.ToShortDateString, loTrans.PostingCode, loTrans.Description, loTrans.RefNumber, FormatCurrency(loTrans.Amount), FormatCurrency(loTrans.OpenAmount), FormatCurrency(ldBalance))
                        dgOldTransactions.Rows.Add(loDGVREOwRow)
                    End If
                ElseIf TypeOf (curTAcctTransactions.OldTAcctTransactions(i)) Is TransferTransaction Then
                    ' A transfer row has a shorter layout: date, posting code, description, the
                    ' linked ARTransaction's open amount and the transfer amount, with no
                    ' reference number or running balance. ReCalcBalances runs after each transfer
                    ' row.
                    Dim loTran As TransferTransaction = CType(curTAcctTransactions.OldTAcctTransactions(i), TransferTransaction)
                    Dim loTranARtran As ARTransaction = loTran.ARTransaction
                    Dim loDGVROwRow As New DataGridViewRow
                    lbHasChanged = True
                    loDGVROwRow.Tag = loTran
                    loDGVROwRow.CreateCells(dgOldTransactions, loTran.PostingDate.ToShortDateString, loTran.ARTransaction.PostingCode, loTran.ARTransaction.Description, FormatCurrency(loTran.ARTransaction.OpenAmount), FormatCurrency(loTran.Amount))
                    dgOldTransactions.Rows.Add(loDGVROwRow)
                    ReCalcBalances()
                End If
            Next

            'load new
            For i As Integer = 0 To curTAcctTransactions.NewTAcctTransactions.Count - 1

                If TypeOf (curTAcctTransactions.NewTAcctTransactions(i)) Is ARTransaction Then
                    Dim loTrans As ARTransaction = CType(curTAcctTransactions.NewTAcctTransactions(i), ARTransaction)
                    Dim loDGVREOwRow As New DataGridViewRow
                    If (loTrans.Reversed = False And loTrans.ReversalID = Nothing) Then
                        liRowCnt = liRowCnt + 1
                        ' ldBalance and liRowCnt are not reset between the two loops. The new
                        ' grid's balance therefore continues from the old grid's total, and here
                        ' it adds the full Amount rather than OpenAmount.
                        ldBalance = ldBalance + loTrans.Amount
                        lbHasChanged = True
                        loDGVREOwRow.Tag = loTrans

                        If (loTrans.Reversed = True Or loTrans.ReversalID > 0) Then
                            If (liRowCnt Mod 2 = 0) Then
                                loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(244, 241, 132)
                            Else
                                loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(251, 248, 139)
                            End If
                            loDGVREOwRow.ErrorText = "custom"
                        Else
                            If (loTrans.PostingCode.Type = PostingCodeTypes.Credit And loTrans.Amount <> loTrans.AppliedAmount) Then
                                If (liRowCnt Mod 2 = 0) Then
                                    loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(194, 86, 95)
                                Else
                                    loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(201, 93, 102)
                                End If
                                loDGVREOwRow.ErrorText = "custom"
                            Else
                                If (loTrans.PostingCode.Type = PostingCodeTypes.Debit And (-1 * loTrans.Amount) <> loTrans.AppliedAmount) Then
                                    If (liRowCnt Mod 2 = 0) Then
                                        loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(124, 191, 114)
                                    Else
                                        loDGVREOwRow.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(131, 198, 121)
                                    End If
                                    loDGVREOwRow.ErrorText = "custom"
                                End If
                            End If
                        End If


                        loDGVREOwRow.CreateCells(dgNewTransactions, loTrans.PostingDate.ToShortDateString, loTrans.PostingCode, loTrans.Description, loTrans.RefNumber, FormatCurrency(loTrans.Amount), FormatCurrency(loTrans.OpenAmount), FormatCurrency(ldBalance))
                        dgNewTransactions.Rows.Add(loDGVREOwRow)
                    End If
                ElseIf TypeOf (curTAcctTransactions.NewTAcctTransactions(i)) Is TransferTransaction Then
                    Dim loTran As TransferTransaction = CType(curTAcctTransactions.NewTAcctTransactions(i), TransferTransaction)
                    Dim loTranARtran As ARTransaction = loTran.ARTransaction

                    Dim loDGVREOwRow As New DataGridViewRow
                    lbHasChanged = True
                    loDGVREOwRow.Tag = loTran
                    loDGVREOwRow.CreateCells(dgNewTransactions, loTran.PostingDate.ToShortDateString, loTran.ARTransaction.PostingCode, loTran.ARTransaction.Description, FormatCurrency(loTran.ARTransaction.OpenAmount), FormatCurrency(loTran.Amount))
                    dgNewTransactions.Rows.Add(loDGVREOwRow)
                    ' The old row is matched by reference identity with the transfer's
                    ' ARTransaction. Its fifth cell, the Amount column of an AR row, is then
                    ' rewritten from that transaction's Amount.
                    For Each loOldRow As DataGridViewRow In dgOldTransactions.Rows
                        If loOldRow.Tag Is loTranARtran Then
                            loOldRow.Cells(4).Value = FormatCurrency(loTranARtran.Amount)
                            Exit For
                        End If
                    Next
                    ReCalcBalances()
                End If
            Next
        End If
        'selects the last transaction
        If dgOldTransactions.Rows.Count > 0 Then
            ' Runs only when the grid has rows, because RowCount - 1 would be -1 on an empty grid.
            dgOldTransactions.Rows(dgOldTransactions.RowCount - 1).Cells(0).Selected = True
            dgOldTransactions.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Lists every violation of the old account's unit and hands the structural ones that are still
    ''' open or past due to MoveViolations in a single call after the loop.
    ''' </summary>
    Private Sub LoadCompliance()
        Dim loParams() As OleDbParameter
        Dim loDataSet As New DataSet
        Dim lsError As String = ""
        dgOldViolations.Rows.Clear()
        ' Unlike the other loaders, the unit ID is sent as a typed OleDb parameter rather than
        ' concatenated into the SQL text.
        loParams = (New ArrayList() From {
            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, oldUnitAccount.UnitID, "@UnitID")
        }).ToArray(GetType(OleDbParameter))
        ' A failed query shows the error and returns, leaving dgOldViolations empty.
        If Not DT.ExecuteSPFill("[LoadViolationsCOW]", loParams, "V", loDataSet, lsError) Then
            MsgBox(lsError, MsgBoxStyle.Information, gBrandName)
            Return
        End If
        Dim larNewViolations As New ArrayList()
        For Each loDatarow As DataRow In loDataSet.Tables("V").Rows
            Dim loDGVRow As New DataGridViewRow
            Dim loViolation As New Violation(loDatarow)
            loDGVRow.Tag = loViolation
            ' Choose is 1-based, hence the + 1. ViolationType 0 maps to Behavioral and 1 to
            ' Structural, and Status 0 to 3 map to Open, Past Due, Closed and Monitored. An
            ' out-of-range code makes Choose return Nothing.
            loDGVRow.CreateCells(dgOldViolations, CDate(AlmeVo.xNullFunctions.dNull(loDatarow("ViolationDate"))).ToShortDateString, Choose(AlmeVo.xNullFunctions.iNull(loDatarow("ViolationType")) + 1, "Behavioral", "Structural"), AlmeVo.xNullFunctions.sNull(loDatarow("ViolationNumber")), AlmeVo.xNullFunctions.sNull(loDatarow("ItemName")), Choose(AlmeVo.xNullFunctions.iNull(loDatarow("Status")) + 1, "Open", "Past Due", "Closed", "Monitored"))
            dgOldViolations.Rows.Add(loDGVRow)
            If loViolation.ViolationType = KBItemViolationTypes.Structural And (loViolation.Status = ViolationStatuses.Open Or loViolation.Status = ViolationStatuses.PastDue) Then
                ' The grid row itself is collected, with the Violation still in its Tag.
                larNewViolations.Add(loDGVRow)
            End If

        Next
        ' MoveViolations is called only when at least one violation qualifies.
        If larNewViolations.Count > 0 Then
            MoveViolations(larNewViolations)
        End If
    End Sub
End Class
