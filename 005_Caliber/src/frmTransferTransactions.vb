' Lets the user tick accounts-receivable transactions in a grid and move them to another
' transaction account picked from a combo box. The list-based constructor first builds each
' transaction's BoundTransactions list from applied payments, delinquency links and reversal
' pairs, then creates the grid rows and fills the account list. Ticking a row copies its tick to
' the rows bound to it, and Run calls a stored procedure for each ticked row and totals the amount
' moved. After an OK result the caller reads NewTransactionAccount and NetValueChange, and
' UnitAccount must be set before Run or LoadFromDB uses it.
Imports DevExpress.XtraEditors
Imports AlmeVo

Public Class frmTransferTransactions

    ''' <summary>
    ''' True while rows are being built or while a tick is being copied, so CellValueChanged ignores
    ''' the changes it triggers itself.
    ''' </summary>
    Private bLoading As Boolean = False

    ''' <summary>
    ''' Set by Run from the combo selection and stays 0 until then.
    ''' </summary>
    Dim mNewTAcctID As Integer = 0
    ''' <summary>
    ''' Reset to 0 at the start of each Run, so it holds only the last run's total.
    ''' </summary>
    Dim mNetChangeAmount As Decimal = 0

    Public ReadOnly Property NetValueChange() As Decimal
        Get
            Return mNetChangeAmount
        End Get
    End Property

    Public ReadOnly Property NewTransactionAccount() As Integer
        Get
            Return mNewTAcctID
        End Get
    End Property

    ''' <summary>
    ''' Run reads its ClientID for the closed-period check, and LoadFromDB does nothing while it is
    ''' Nothing.
    ''' </summary>
    Property UnitAccount As Common_Objects.UnitAccount

    ''' <summary>
    ''' Builds only the designer layout and icon and loads no rows; the account list can be filled
    ''' afterwards through LoadFromDB.
    ''' </summary>
    Public Sub New(ByVal dg As ControlsLib.DJDataGridView, ByVal arTAccts As ArrayList, ByVal SelTAcctID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Sub New(ByVal arTags As ArrayList, ByVal arTAccts As ArrayList, ByVal arCustomColors As ArrayList, ByVal SelTAcctID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        dgMain.SelectionMode = True

        bLoading = True

        '01.24.06 Bug 432 - Load applied transactions with the unapplied
        Dim tDS As New DataSet
        Dim rDS As DataSet
        Dim tSQL As String = ""
        Dim ErrMsg As String
        For Each aT As Common_Objects.ARTransaction In arTags

            ' A fresh DataSet on each pass means that Tables(0) holds only this transaction's
            ' result.
            rDS = New DataSet
            ' Lists from any earlier use of these objects are dropped here and rebuilt from
            ' scratch.
            aT.BoundTransactions = New ArrayList

            ErrMsg = ""
            If aT.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Credit Then

                tSQL = "EXEC [LoadAppliedPaymentsByPaymentTransaction] " & xNullFunctions.iNull(aT.ID, 1, True)
                If Not Globals.DT.SelectFill(tSQL, "APDetail", rDS, ErrMsg) Then
                    ' On failure the loop goes on, and this credit gets no applied-payment links.
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    ' The first successful credit adds the table and later ones merge into it; two
                    ' credits returning 3 and 2 rows give one APDetail table of 5 rows.
                    If tDS.Tables.Contains("APDetail") Then
                        tDS.Tables("APDetail").Merge(rDS.Tables(0).Copy)
                    Else
                        tDS.Tables.Add(rDS.Tables(0).Copy)
                    End If
                End If

            End If
            If aT.Delinquent Then   '3.7.4 Feature Request ARM – Facility Exposure Delinquency

                rDS = New DataSet
                tSQL = "EXEC [LoadDelinquentARTransactions] " & xNullFunctions.iNull(aT.ID, 1, True)
                If Not Globals.DT.SelectFill(tSQL, "OtherDelinquentTransactions", rDS, ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else

                    ' Adds each other delinquent transaction's ID once, skipping the transaction's
                    ' own ID.
                    For Each rEV As DataRow In rDS.Tables("OtherDelinquentTransactions").Rows
                        Dim newValue As Integer = xNullFunctions.iNull(rEV("ARTransactionID"), 0, True)
                        If Not aT.BoundTransactions.Contains(newValue) And aT.ID <> newValue Then
                            aT.BoundTransactions.Add(newValue)
                        End If
                    Next

                End If

            End If

            ' Links a reversal pair in both directions: if transaction 51 has ReversalID 50, then
            ' 51 binds 50 here, and 50, being reversed with no ReversalID, finds 51 by scanning
            ' arTags.
            If aT.Reversed Or aT.ReversalID > 0 Then
                'bind to reversal transaction if running before ar posting has been executed
                'when executed after it, the reveresed transaction already has a bound transaction
                If aT.ReversalID > 0 Then
                    If Not aT.BoundTransactions.Contains(aT.ReversalID) Then
                        aT.BoundTransactions.Add(aT.ReversalID)
                    End If
                Else
                    For i As Integer = 0 To arTags.Count - 1
                        If arTags(i).ReversalID = aT.ID Then
                            If Not aT.BoundTransactions.Contains(CType(arTags(i), Common_Objects.ARTransaction).ID) Then
                                aT.BoundTransactions.Add(CType(arTags(i), Common_Objects.ARTransaction).ID)
                            End If
                        End If
                    Next

                End If

            End If

        Next

        For Each aT As Common_Objects.ARTransaction In arTags

            Dim r As New ControlsLib.DJDataGridViewRow
            ' Column 0 is the tick box and starts unticked; the other cells show date, posting
            ' code, description, reference and amount.
            Dim cellList() As Object = (New ArrayList From {False, aT.PostingDate, aT.PostingCode.ToString, aT.Description, aT.RefNumber, aT.Amount}).ToArray(GetType(Object))
            r.CreateCells(dgMain, cellList)
            r.Tag = aT
            ' Colours are matched to transactions by position, so arCustomColors needs at least as
            ' many entries as arTags.
            dgMain.SetCustomColor(r, arCustomColors(arTags.IndexOf(aT)))

        Next

        ' Runs after the row loop because it walks the grid rows and reads each row's Tag
        ' transaction.
        For Each dgMr As DataGridViewRow In dgMain.Rows

            Dim tART As Common_Objects.ARTransaction = dgMr.Tag

            'Get the detail rows where this charge or payment is part of the detail
            If tDS.Tables("APDetail") IsNot Nothing Then

                ' A charge binds the payments applied to it, and a credit binds the charges it was
                ' applied to. There is no duplicate check here, but a repeated ID gives the same
                ' Contains result.
                If tART.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge Then

                    Dim rDRs() As DataRow = tDS.Tables("APDetail").Select("ARTransChargeID = " & xNullFunctions.iNull(tART.ID, 0, True))

                    For Each rDR As DataRow In rDRs
                        tART.BoundTransactions.Add(xNullFunctions.iNull(rDR("ARTransPaymentID"), 0, True))
                    Next rDR

                ElseIf tART.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Credit Then

                    Dim rDRs() As DataRow = tDS.Tables("APDetail").Select("ARTransPaymentID = " & xNullFunctions.iNull(tART.ID, 0, True))

                    For Each rDR As DataRow In rDRs
                        tART.BoundTransactions.Add(xNullFunctions.iNull(rDR("ARTransChargeID"), 0, True))
                    Next rDR

                End If

            End If

        Next dgMr

        If arTAccts IsNot Nothing Then
            For Each acct As SharedObjects.ComboObj In arTAccts

                ' The account the transactions are already in is left out of the choices.
                If acct.ID <> SelTAcctID Then
                    cmbTAccts.Items.Add(acct)
                End If

            Next
        End If

        dgMain.SetProperties()

        ' From here on, ticks made by the user are copied to bound rows.
        bLoading = False

    End Sub

    Private Sub dgMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellValueChanged

        If bLoading Then Exit Sub

        Try
            ' Setting the flag stops the SetCellValue calls below from re-entering this handler,
            ' so the tick is copied one level only: rows bound to the changed row change, but rows
            ' bound to them do not.
            bLoading = True
            If e.ColumnIndex = 0 Then
                Dim dgMr As DataGridViewRow = dgMain.AllRows(e.RowIndex)
                Dim tTag As Common_Objects.ARTransaction = dgMr.Tag
                Dim bChecked As Boolean = dgMain.GetCellValue(dgMr, 0)
                For Each drow As DataGridViewRow In dgMain.AllRows
                    ' Sets every row whose BoundTransactions lists the changed row's ID to the
                    ' changed row's new checkbox value, so unticking a row also unticks its
                    ' bound rows.
                    If CType(drow.Tag, Common_Objects.ARTransaction).BoundTransactions.Contains(tTag.ID) Then
                        dgMain.SetCellValue(drow, 0, bChecked)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
        ' Sits after the Try block so the flag is cleared even when an exception was shown.
        bLoading = False
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click

        dgMain.ClearSelection()

        If cmbTAccts.SelectedItem Is Nothing Then
            MsgBox("You have not selected a Transaction Account to transfer to.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            cmbTAccts.Focus()
            Exit Sub
        End If

        ' Stored before the confirmation prompt, so it stays set after a cancel even though
        ' DialogResult is not OK.
        mNewTAcctID = CType(cmbTAccts.SelectedItem, SharedObjects.ComboObj).ID

        If MessageBox.Show("Any payment applications associated with transactions being moved will be reversed." & System.Environment.NewLine & System.Environment.NewLine & "Do you wish to continue?", "Applied Payments", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            MsgBox("Transfer cancelled by user.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' The closed-period prompt appears at most once per run. Each ticked row's posting date is
        ' checked until one falls in a closed period, and declining the prompt ends the run before
        ' that row is transferred.
        Dim bCPpromptShown As Boolean = False

        mNetChangeAmount = 0

        Dim ErrMsg As String = ""
        For Each dgMr As DataGridViewRow In dgMain.AllRows
            If dgMain.GetCellValue(dgMr, 0) Then

                Dim tAT As Common_Objects.ARTransaction = dgMr.Tag

                If Not bCPpromptShown Then
                    If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(Me.UnitAccount.ClientID, AlmeVo.Enums.ClosingTypes.Accounts_Receivable, tAT.PostingDate) Then
                        If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then Exit Sub
                        bCPpromptShown = True
                    End If
                End If

                Dim params() As System.Data.OleDb.OleDbParameter = (New ArrayList From {
                                             BuildParam.BuildParam(OleDb.OleDbType.Integer, tAT.ID, "@ArtID", System.Data.ParameterDirection.Input, 0),
                                             BuildParam.BuildParam(OleDb.OleDbType.Integer, mNewTAcctID, "@TAcctID", System.Data.ParameterDirection.Input, 0),
                                             BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", System.Data.ParameterDirection.Input, 0)
                                             }).ToArray(GetType(System.Data.OleDb.OleDbParameter))

                ' A failure stops the loop and leaves the form open, while rows already
                ' transferred stay moved and mNetChangeAmount holds only their total.
                If Not Globals.DT.ExecuteSP("[TransferARTransactionTAcct]", params, ErrMsg) Then
                    MsgBox("Some data failed to commit." & vbCrLf & ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' Type 0 adds and Type 1 subtracts; other types do not change the total. For
                ' example, a 100.00 charge and a 40.00 payment give +60.00. The total is
                ' accumulated only after the procedure call succeeds.
                If tAT.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Credit Then
                    mNetChangeAmount -= tAT.Amount
                ElseIf tAT.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge Then
                    mNetChangeAmount += tAT.Amount
                End If

            End If
        Next dgMr

        ' Setting DialogResult closes the modal form, and the caller can then read the two result
        ' properties.
        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        DialogResult = DialogResult.Cancel

    End Sub

    Private Sub frmTransferTransactions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Redraws the gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Load list of Transactions from the DB
    ''' </summary>
    ''' <param name="transactionAccountId"></param>
    Friend Sub LoadFromDB(transactionAccountId As Integer)
        ' Without a UnitAccount nothing is loaded and the combo keeps its current items.
        If UnitAccount IsNot Nothing Then
            Dim tSQL As Object = "EXEC LoadUnitTransactionAccountSummary " & xNullFunctions.iNull(UnitAccount.ID, 1, True)
            Dim rDS As New DataSet
            Dim ErrMsg As String = String.Empty
            ' On a failed query the error is not shown and the combo stays unchanged.
            If Globals.DT.SelectFill(tSQL, "Sum", rDS, ErrMsg) Then
                For Each rDR As DataRow In rDS.Tables("Sum").Rows
                    Dim tTAcct As New Common_Objects.TransactionAccount
                    tTAcct.TAcctID = xNullFunctions.iNull(rDR("TAcctID"), 0, True)
                    tTAcct.TAcctName = xNullFunctions.sNull(rDR("TAcctName"), 0, True)
                    tTAcct.IsDefault = xNullFunctions.bNull(rDR("IsDefault"), 0, True)

                    ' Leaves out the current account, as the list-based constructor does. The new
                    ' items are appended to any that are already in the combo.
                    If Not tTAcct.TAcctID = transactionAccountId Then
                        Dim tObj = New SharedObjects.ComboObj(tTAcct.TAcctID, tTAcct.ToString)
                        cmbTAccts.Items.Add(tObj)
                    End If

                Next
            End If
        End If
    End Sub
End Class
