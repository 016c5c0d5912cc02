' Shows a caller-supplied list of transactions in a grid and posts the checked rows to accounts
' receivable for the current client. On load, the form fills three lookup lists (posting codes,
' transaction accounts, cost centers) from stored procedures. It then builds one grid row per
' transaction, with combo cells drawn from those lists. Posting first runs IsValidated over the
' checked rows, then calls CreateTransaction for each one. Each success marks its source
' transaction posted and unchecks the row. The grid's dirty-state handler commits edits at once,
' so date warnings and the later lookups read the committed cell values.
Imports AlmeVo
Imports Common_Objects
Imports CaliberData

Public Class frmViewPostableTransactions
    ''' <summary>
    ''' Source transactions given to the constructor; each one is stored as the Tag of its grid row
    ''' and updated in place when it posts.
    ''' </summary>
    Private mTransactions As List(Of iColligoTransaction)
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' State of the header check-all toggle; False means the next header click unchecks every row.
    ''' </summary>
    Private bSelect As Boolean = False
    Private listPostingCodes As New List(Of PostingCode)
    Private listTransactionAccounts As New List(Of TransactionAccount)
    Private listCostCenters As New List(Of ListItem)
    ''' <summary>
    ''' Last AR closing date for the client, loaded in LoadTransactions; posting dates on or before
    ''' it count as a closed prior period.
    ''' </summary>
    Private LastClosingDate As Date
    Public Sub New(listTrans As List(Of iColligoTransaction))
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mTransactions = listTrans
    End Sub
    ''' <summary>
    ''' Activated fires each time the form regains focus, so bIsFirst limits the selection clear and
    ''' column resize to the first activation, after the rows exist.
    ''' </summary>
    Private Sub frmViewPostableTransactions_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub
    Private Sub frmViewPostableTransactions_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Header text in column 0 is drawn in the Wingdings 2 font so its characters show as
        ' glyphs; the tooltip names the action the next header click performs.
        Dim headerFont = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Font = headerFont
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "£"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
        LoadComboLists()
        LoadTransactions()
    End Sub
    ''' <summary>
    ''' Runs before LoadTransactions because every row's combo items are copied from these lists; a
    ''' failed SelectFill leaves that list empty and the error text is not shown.
    ''' </summary>
    Private Sub LoadComboLists()
        listPostingCodes.Clear()
        listTransactionAccounts.Clear()
        listCostCenters.Clear()
        ' One DataSet serves all three queries; the distinct table names PC, TA and CC keep the
        ' results apart.
        Dim ds As New DataSet()
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
        If Globals.DT.SelectFill(sSQL, "PC", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("PC").Rows
                listPostingCodes.Add(New PostingCode(dr))
            Next
        End If

        sSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
        If Globals.DT.SelectFill(sSQL, "TA", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("TA").Rows
                listTransactionAccounts.Add(New TransactionAccount(dr))
            Next
        End If

        sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
        If Globals.DT.SelectFill(sSQL, "CC", ds, eMsg) Then
            ' The "[none]" entry with value 0 is added only when the client has at least one cost
            ' center, so an empty result gives an empty list.
            If (ds.Tables("CC").Rows.Count > 0) Then
                listCostCenters.Add(New ListItem("[none]", 0))
            End If
            For Each dr As DataRow In ds.Tables("CC").Rows
                listCostCenters.Add(New ListItem(xNullFunctions.sNull(dr("CostCenterName"), 0, True), xNullFunctions.iNull(dr("CostCenterID"), 0, True)))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Cost center column visibility and the closing date are both read per client before any rows
    ''' are built.
    ''' </summary>
    Private Sub LoadTransactions()
        colCostCenter.Visible = SharedObjects.Globals.CCSettings.UsesCostCenters(Globals.gCore.CurrentClient.ClientID)
        LastClosingDate = SharedObjects.Globals.CCSettings.GetLastClosingDate(Globals.gCore.CurrentClient.ClientID, Enums.ClosingTypes.AR)
        For Each t As iColligoTransaction In mTransactions
            Dim dgr As New DataGridViewRow
            dgr.Tag = t
            ' Values follow the grid's column order: the leading True checks every row by default,
            ' and the three empty strings are the combo columns filled below.
            dgr.CreateCells(dgMain, True, t.ICTransCode,
                            Functions.FormatCurrency(t.TransAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                            Functions.FormatCurrency(t.OpenAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                            t.TransDate.ToShortDateString, t.LongDesc, "", "", "", t.LawFirm, t.MatterID)
            'Populate Posting Codes Combo Cell
            For Each pc As PostingCode In listPostingCodes
                CType(dgr.Cells(colPostingCode.Index), DataGridViewComboBoxCell).Items.Add(pc.PostingCode)
            Next
            'Populate Transaction Accounts Combo Cell
            For Each ta As TransactionAccount In listTransactionAccounts
                ' The default account is shown with a "*" prefix and preselected; if several
                ' accounts are default, the last one in the list stays selected.
                CType(dgr.Cells(colTransactionAccount.Index), DataGridViewComboBoxCell).Items.Add(IIf(ta.IsDefault, "*", "") & ta.TAcctName)
                If ta.IsDefault Then CType(dgr.Cells(colTransactionAccount.Index), DataGridViewComboBoxCell).Value = "*" & ta.TAcctName
            Next
            'Populate Cost Centers Combo Cell
            For Each cc As ListItem In listCostCenters
                CType(dgr.Cells(colCostCenter.Index), DataGridViewComboBoxCell).Items.Add(cc.ToString)
                ' Preselects "[none]", the only entry with value 0, so rows of clients with cost
                ' centers start with no cost center chosen.
                If cc.Value = 0 Then CType(dgr.Cells(colCostCenter.Index), DataGridViewComboBoxCell).Value = cc.Text
            Next
            'formats the cell borders correctly top,right,bottom,left
            Dim ba As New DataGridViewAdvancedBorderStyle() With {.All = DataGridViewAdvancedCellBorderStyle.None}
            ' Applies a border style with every side set to None to each combo cell before the row
            ' is added to the grid.
            CType(dgr.Cells(colPostingCode.Index), DataGridViewComboBoxCell).AdjustCellBorderStyle(ba, ba, False, False, False, False)
            CType(dgr.Cells(colTransactionAccount.Index), DataGridViewComboBoxCell).AdjustCellBorderStyle(ba, ba, False, False, False, False)
            CType(dgr.Cells(colCostCenter.Index), DataGridViewComboBoxCell).AdjustCellBorderStyle(ba, ba, False, False, False, False)
            dgMain.Rows.Add(dgr)
        Next

    End Sub
    ''' <summary>
    ''' Matches the combo text exactly; returns Nothing when no code matches.
    ''' </summary>
    Private Function GetPostingCode(ByVal name As String) As PostingCode
        For Each pc As PostingCode In listPostingCodes
            If pc.PostingCode = name Then Return pc
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Stars are stripped from both sides because default accounts appear as "*Name" in the combo,
    ''' e.g. "*Operating" matches an account named "Operating".
    ''' </summary>
    Private Function GetTransactionAccount(ByVal name As String) As TransactionAccount
        For Each ta As TransactionAccount In listTransactionAccounts
            If ta.TAcctName.Replace("*", "") = name.Replace("*", "") Then Return ta
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Empty text and "[none]" both map to 0; a name not found in the list also yields 0.
    ''' </summary>
    Private Function GetCostCenterID(ByVal name As String) As Integer
        If name = "" Or name = "[none]" Then Return 0
        For Each cc As ListItem In listCostCenters
            If cc.Text = name Then Return cc.Value
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Only checked rows are posted. Each success unchecks its row, so if the user stops after a
    ''' failure and clicks Post again, the rows already posted are not sent a second time.
    ''' </summary>
    Private Sub btnPost_Click(sender As Object, e As EventArgs) Handles btnPost.Click
        Dim eMsg As String = ""
        Dim ARTransID As Integer = 0
        Dim bPosted As Boolean = False
        If IsValidated() Then
            For Each dgr As DataGridViewRow In dgMain.Rows
                If xNullFunctions.bNull(dgr.Cells(0).Value, 0, True) Then
                    eMsg = ""
                    ARTransID = 0
                    If CreateTransaction(dgr, ARTransID, eMsg) Then
                        Dim it As iColligoTransaction = CType(dgr.Tag, iColligoTransaction)
                        it.Posted = True
                        it.ARTransactionID = ARTransID
                        ' The source transaction records the posted flag and the new AR
                        ' transaction ID, so it can be tied to the AR entry created for it.
                        it.Save(eMsg)
                        bPosted = True
                        dgr.Cells(0).Value = False
                    Else
                        If MsgBox("A transaction failed to post properly.  The error was:  " & eMsg & vbCrLf & vbCrLf & "Do you want to continue posting other transactions?", vbQuestion + vbYesNo, "Transaction Post Failure") = vbNo Then
                            ' Answering No leaves the dialog open with DialogResult unset; rows
                            ' posted so far stay posted.
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' The unit account view is refreshed only when at least one row posted; setting
            ' DialogResult then closes the modal form.
            If bPosted Then Globals.fMain.uAdmin.uAcct.fUATA.SelectUnitAccount()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Checks checked rows in grid order and stops at the first failure with a message.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Dim dPost As Boolean = False
        For Each dgr As DataGridViewRow In dgMain.Rows
            If xNullFunctions.bNull(dgr.Cells(0).Value, 0, True) Then
                If xNullFunctions.sNull(dgr.Cells(colTransactionAccount.Index).Value, 0, True) = "" Then
                    MsgBox("You must make sure that each entry has a transaction account selected. Please try again.",
                           vbOKOnly + vbExclamation, "Validation Error")
                    Return False
                End If
                If xNullFunctions.sNull(dgr.Cells(colPostingCode.Index).Value, 0, True) = "" Then
                    MsgBox("You must make sure that each entry has a posting code selected. Please try again.",
                           vbOKOnly + vbExclamation, "Validation Error")
                    Return False
                End If
                If SharedObjects.Globals.CCSettings.UsesCostCenters(Globals.gCore.CurrentClient.ClientID) Then
                    If xNullFunctions.sNull(dgr.Cells(colCostCenter.Index).Value, 0, True) = "" Then
                        ' When cost centers are optional, the message also offers '[none]' as a
                        ' valid choice.
                        MsgBox("You must make sure that each entry has a cost center" & IIf(Not SharedObjects.Globals.CCSettings.ForceCostCenters(Globals.gCore.CurrentClient.ClientID), " or '[none]'", "") & " selected. Please try again.",
                               vbOKOnly + vbExclamation, "Validation Error")
                        Return False
                    End If
                    ' Under forced cost centers, "[none]" is rejected even though it is a
                    ' non-empty selection.
                    If xNullFunctions.sNull(dgr.Cells(colCostCenter.Index).Value, 0, True) = "[none]" And
                                SharedObjects.Globals.CCSettings.ForceCostCenters(Globals.gCore.CurrentClient.ClientID) Then
                        MsgBox("You must make sure that each entry has a cost center selected. Please try again.",
                               vbOKOnly + vbExclamation, "Validation Error")
                        Return False
                    End If
                Else
                    ' This closed-period question is reached only in the branch for clients
                    ' without cost centers. dPost makes it appear at most once per validation:
                    ' after a Yes, later rows skip the check, and a No cancels the whole post. For
                    ' example, with a closing date of 3/31 and a row dated 3/15, the question
                    ' appears.
                    If Not dPost Then
                        Dim pDate As Object = xNullFunctions.dNull(dgr.Cells(colPostingDate.Index).Value, 0, True)
                        If IsDate(pDate) Then
                            If pDate <= LastClosingDate Then
                                Dim answer = MsgBox("Are you sure you want to post transactions into closed prior periods?", vbYesNo + vbQuestion, "Post in Prior Closed Periods")
                                If answer = vbYes Then
                                    dPost = True
                                Else
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds one AR transaction from a grid row and posts it through TransactionProcess. It
    ''' returns False with eMsg set on cancellation, posting failure or any exception, and on
    ''' success returns the new ID through ARTransID.
    ''' </summary>
    Private Function CreateTransaction(dgr As DataGridViewRow, ByRef ARTransID As Integer, ByRef eMsg As String) As Boolean
        Try
            Dim dPostDate As Date = xNullFunctions.dNull(dgr.Cells(colPostingDate.Index).Value, 0, True)
            Dim clientID As Integer = Globals.gCore.CurrentClient.ClientID
            Dim arTrans As New ARTransaction
            ' AndAlso means the closed-period prompt appears only when posting to that date is not
            ' allowed; declining it cancels this row alone.
            If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(clientID, Enums.ClosingTypes.AR, dPostDate) AndAlso Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                eMsg = "Transaction Cancelled"
                Return False
            End If
            Dim pc As PostingCode = GetPostingCode(dgr.Cells(colPostingCode.Index).Value)
            Dim ta As TransactionAccount = GetTransactionAccount(dgr.Cells(colTransactionAccount.Index).Value)
            Dim costCenterID As Integer = 0
            Dim amt As Decimal = xNullFunctions.decNull(dgr.Cells(colAmount.Index).Value, 0, True, Nothing)
            Dim ldesc As String = xNullFunctions.sNull(dgr.Cells(colLongDesc.Index).Value, 0, True)
            If SharedObjects.Globals.CCSettings.UsesCostCenters(clientID) Then costCenterID = GetCostCenterID(dgr.Cells(colCostCenter.Index).Value)
            With arTrans
                .ARBasis = Globals.gCore.CurrentUnitAccount.ARBasis
                ' Credit posting codes negate the amount, so a $100.00 row becomes -100 in the AR
                ' entry, while tp.Amount below keeps the unsigned value.
                .Amount = IIf(pc.Type = Enums.PostingCodeTypes.Credit, Decimal.Negate(amt), amt)
                .BatchID = 0
                .ClientID = Globals.gCore.CurrentUnitAccount.ClientID
                .PostingCode = pc
                .PostingCodeID = pc.ID
                .InDispute = False
                If SharedObjects.Globals.CCSettings.UsesCostCenters(clientID) Then
                    ' The cost center is written to both the shared PostingCode object and the
                    ' transaction; with cost centers off both are forced to 0.
                    .PostingCode.CostCenterID = costCenterID
                    .CostCenterID = costCenterID
                Else
                    .PostingCode.CostCenterID = 0
                    .CostCenterID = 0
                End If
                ' The description falls back in order: the row's long description, then the
                ' posting code's line item description, then the posting code's own text.
                .Description = IIf(ldesc <> "", ldesc, IIf(pc.LineItemDescription <> "", pc.LineItemDescription, .PostingCode.ToString))
                If pc.Type = Enums.PostingCodeTypes.Credit Then .PaymentType = Enums.PaymentTypes.Credit
                .PostingDate = dPostDate.ToShortDateString
                .RefNumber = xNullFunctions.iNull(CType(dgr.Tag, iColligoTransaction).AccountTransID, 0, True)
                .Source = Enums.TransactionSources.JournalEntries
                .SplitLinkID = 0
                .TAcctID = ta.TAcctID
                .UnitAccountID = Globals.gCore.CurrentUnitAccount.ID
                .AppliedPayments.Clear()
                .ACH = False
                If .PostingCode.Type = Enums.PostingCodeTypes.Credit Then
                    For i As Integer = 0 To dgMain.Rows.Count - 1
                        ' Rows qualify only when their Tag is an ARTransaction and column 5 holds
                        ' a non-zero amount; each qualifying row adds one applied payment against
                        ' that charge.
                        If TypeOf dgMain.Rows(i).Tag Is ARTransaction AndAlso xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value, 0, True, Nothing) <> 0 Then
                            Dim origPayment As ARTransaction = dgMain.Rows(i).Tag
                            Dim ap As New AppliedPayment(AppliedPayment.AppliedPaymentApplicationTypes.AppliedPayment)
                            ap.PostingDate = arTrans.PostingDate
                            For Each appliedPaymentObject As AppliedPaymentObject In origPayment.AppliedPaymentObjects
                                ' The applied date moves forward to the latest reversal date that
                                ' differs from the original posting date. For example, a 5/1
                                ' posting with a reversal on 5/10 gives 5/10.
                                If appliedPaymentObject.LastReversalDate > ap.PostingDate And appliedPaymentObject.LastReversalDate <> appliedPaymentObject.OrigPostingDate Then
                                    ap.PostingDate = appliedPaymentObject.LastReversalDate
                                End If
                            Next
                            ' The applied date is then raised to no earlier than the charge's own
                            ' posting date.
                            If ap.PostingDate < CType(dgMain.Rows(i).Tag, ARTransaction).PostingDate Then
                                ap.PostingDate = CType(dgMain.Rows(i).Tag, ARTransaction).PostingDate
                            End If
                            ap.ARTransChargeID = CType(dgMain.Rows(i).Tag, ARTransaction).ID
                            ap.Amount = xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value, 0, True, Nothing)
                            .AppliedPayments.Add(ap)
                        End If
                    Next
                End If
            End With
            Dim tp As New TransactionProcess(arTrans.CostCenterID) With {.Amount = amt}
            tp.ARTransactions.Add(arTrans)
            tp.Description = arTrans.Description
            tp.PostingCode = pc
            tp.PostingDate = dPostDate.ToShortDateString
            tp.Source = GeneralLedgerEntry.GLSources.BasicEntry
            ' ARTransID is read from arTrans only after PostAR succeeds, so a failed post leaves
            ' it at the caller's 0.
            If Not tp.PostAR(Globals.DT, 0, eMsg, False) Then Return False
            ARTransID = arTrans.ID
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
    End Sub
    ''' <summary>
    ''' Clicking the column 0 header sets every row to the current bSelect value and then flips it.
    ''' Starting from False, the first click unchecks all rows and switches the header to the "Check
    ''' All" glyph.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' EndEdit first, so a checkbox still being edited does not keep its old value over the
            ' bulk change.
            dgMain.EndEdit()
            For Each dgr As DataGridViewRow In dgMain.Rows
                dgr.Cells(0).Value = bSelect
            Next
            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = "£"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Guard flag for the dirty-state handler below, because committing an edit can raise the
    ''' dirty-state event again.
    ''' </summary>
    Private bCommittingDateChange As Boolean = False

    Private Sub dgMain_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgMain.CurrentCellDirtyStateChanged
        If Not bCommittingDateChange Then   ' prevent recursive event fire
            bCommittingDateChange = True
            ' Committing on every dirty change makes checkbox and combo edits take effect at once
            ' instead of when the cell loses focus.
            dgMain.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
            bCommittingDateChange = False
            If dgMain.SelectedCells.Count > 0 AndAlso dgMain.SelectedCells(0).ColumnIndex = dgMain.Columns("colPostingDate").Index Then
                Dim value As Object = dgMain.SelectedCells(0).Value
                If IsDate(value) Then
                    ' This is only a warning at entry time; the binding checks happen again in
                    ' IsValidated and CreateTransaction.
                    If value <= LastClosingDate Then MsgBox("Error - Closing Date")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the DataGridView from showing its default
    ''' error dialog for bad cell values.
    ''' </summary>
    Private Sub dgMain_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgMain.DataError

    End Sub
End Class
