' Lets the user decide how one deposit row's amount is applied to the open charges of its account:
' automatically in grid order, manually per charge, or not at all. On load, the open charges and
' their prior applications are fetched on a BackgroundWorker while a modal status dialog blocks
' the UI thread. The worker touches the grid and label only through the _THREADSAFE helpers, which
' marshal each control call back with Invoke. Once the load returns, SetPaymentApplications fills
' the Apply cells for the chosen mode, and the saved applications passed to the constructor then
' restore the radio choice and manual amounts. Cell edits and mode changes recompute the balance
' as the payment amount less the applied total, and saving checks each amount against its charge's
' remaining balance and the total against the payment. Each method logs its entry, its timing and
' any exception, and rethrows exceptions.
Imports Caliber.Base
Imports System.Reflection
Imports AlmeVo

Public Class frmDepositEntryAppOfPayment
    ''' <summary>
    ''' Set True at the end of a load that completed without an exception.
    ''' </summary>
    Private mOpenChargesLoaded As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on DoWork and RunWorkerCompleted attach to each
    ''' new worker that SetPaymentApplications assigns here.
    ''' </summary>
    Private WithEvents bwLoadOpenCharges As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Status dialog shown modally while the worker runs; the completion handler closes it, which
    ''' returns control to SetPaymentApplications.
    ''' </summary>
    Dim fStatus As Common_Objects.frmStatus
    ''' <summary>
    ''' Error from the last load, or Nothing on success; written by the completion handler and read
    ''' right after the status dialog returns.
    ''' </summary>
    Private mLoadError As Exception
    Private mClientID As Integer
    Private mTAcctID As Integer
    Private mUnitAccountID As Integer
    Private mAmount As Decimal
    Private mRow As DataRow
    ''' <summary>
    ''' Saved applications for this deposit, read in Load to restore the mode and manual amounts;
    ''' never Nothing once the constructor has run.
    ''' </summary>
    Private mPAList As New List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication)
    ''' <summary>
    ''' True until Load finishes, so setting the radios from saved applications does not trigger
    ''' another load and recalculation.
    ''' </summary>
    Private bIsLoading As Boolean = True



    Public Sub New(ByVal row As DataRow, ByVal paList As List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Each id and the amount fall back to 0 when its column is null.
        mClientID = xNullFunctions.iNull(row("ClientID"), 0, True)
        mTAcctID = xNullFunctions.iNull(row("TAcctID"), 0, True)
        mUnitAccountID = xNullFunctions.iNull(row("UnitAccountID"), 0, True)
        mAmount = xNullFunctions.decNull(row("Amount"), 0, True)
        mRow = row
        mPAList = paList

        ' Callers may pass Nothing; an empty list makes Load treat the entry as having no saved
        ' applications and choose auto-apply.
        If mPAList Is Nothing Then
            mPAList = New List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication)
        End If
    End Sub

    Private Sub frmDepositEntryAppOfPayment_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)

        sw = Stopwatch.StartNew

        Try
            ' Loads the grid and fills the Apply cells before the radios are set from saved
            ' applications, so this first pass works from whichever radio is checked when the form
            ' opens.
            SetPaymentApplications()

            ' No saved applications means a fresh entry; checking auto-apply here does not
            ' recompute, because bIsLoading is still True.
            If mPAList.Count = 0 Then
                rAutoApply.Checked = True
            Else

                ' Each saved application sets the mode; a manual one also writes its amount into
                ' the grid row whose tagged transaction ID equals ARTransChargeID, and one whose
                ' charge has no row in the grid is not shown.
                For Each pa As PendingDepositsCollection.PendingDeposit.PaymentApplication In mPAList
                    Select Case pa.DEApplicationType
                        Case PendingDepositsCollection.PendingDeposit.PaymentApplication.DEApplicationTypes.DoNotApply
                            rDoNotApply.Checked = True
                        Case PendingDepositsCollection.PendingDeposit.PaymentApplication.DEApplicationTypes.Manual
                            rManualApply.Checked = True

                            For Each drRow As DataGridViewRow In dgMain.Rows
                                Dim transactionID As Integer = CType(drRow.Tag, Common_Objects.ARTransaction).ID
                                If pa.ARTransChargeID = transactionID Then
                                    drRow.Cells(colApply.Name).Value = pa.Amount
                                    ' Only the first matching row receives the amount; the outer
                                    ' loop then moves to the next application.
                                    Exit For
                                End If
                            Next

                    End Select
                Next

                ' The balance is recomputed from every row's Apply cell, because
                ' SetPaymentApplications set the label before the manual amounts were written; a
                ' 100.00 payment with restored amounts of 30.00 and 25.00 shows 45.00.
                Dim restoredApplied As Decimal = 0
                For Each drRow As DataGridViewRow In dgMain.Rows
                    restoredApplied += xNullFunctions.decNull(drRow.Cells(colApply.Name).Value, 0, True)
                Next
                lblBalance.Text = FormatCurrency(mAmount - restoredApplied, , , , , "$")

            End If

            ' From here on, a radio change reloads the charges and recomputes the Apply column.
            bIsLoading = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try

    End Sub
    Private Sub frmDepositEntryAppOfPayment_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repaints the themed gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Reloads the open charges on a worker, then fills the Apply column for the selected mode and
    ''' updates the balance. Called from Load and on each radio change after loading, so every mode
    ''' switch requeries the charges and rebuilds the grid, replacing any amounts typed before.
    ''' </summary>
    Private Sub SetPaymentApplications()
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", False)

        sw = Stopwatch.StartNew

        Try
            'start a background worker
            bwLoadOpenCharges = New System.ComponentModel.BackgroundWorker
            bwLoadOpenCharges.RunWorkerAsync()

            ' The worker is started first, but its completion event is posted to this UI thread
            ' and cannot run until ShowDialog's message loop does, so fStatus is already assigned
            ' when the handler closes it; ShowDialog blocks here until that close.
            fStatus = New Common_Objects.frmStatus("Loading open charges.", True, False, False)
            fStatus.ShowDialog()
            fStatus.Dispose()

            ' Without its open charges the dialog closes as cancelled, so the entry keeps its
            ' applications.
            If mLoadError IsNot Nothing Then
                MsgBox("The open charges could not be loaded.  The error was:  " & mLoadError.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Me.DialogResult = DialogResult.Cancel
                Exit Sub
            End If

            Dim totalToApply As Decimal = mAmount
            Dim alreadyApplied As Decimal = 0


            ' Last second of today, so a charge posted at any time today, such as 4:30 PM, counts
            ' as on or before today.
            Dim tempDateTime As Date = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 23, 59, 59)

            ' Rows are walked in grid order, which the load sorted by the client's sort setting,
            ' so earlier rows take the payment first.
            If rAutoApply.Checked Then
                For Each row As DataGridViewRow In dgMain.Rows
                    Dim amountToApply As Decimal = 0
                    Dim tempTrans As Common_Objects.ARTransaction = CType(row.Tag, Common_Objects.ARTransaction)

                    ' And binds tighter than Or: when the client runs payments through today, only
                    ' charges posted by tonight qualify; otherwise every row does. Rows failing
                    ' this keep their current Apply value.
                    If SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(mClientID) And tempTrans.PostingDate <= tempDateTime Or Not SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(mClientID) Then
                        ' Disputed charges and posting codes without auto-apply are set to 0.00
                        ' and consume none of the payment.
                        If tempTrans.PostingCode.AutoApplyPayment And Not tempTrans.InDispute Then

                            ' The payment is spent greedily against each charge's remaining
                            ' balance: 100.00 against remaining balances of 60.00, 70.00 and 25.00
                            ' gives 60.00, 40.00 and 0.00.
                            amountToApply = Math.Min(totalToApply, tempTrans.Amount - tempTrans.TotalAppliedPayments)
                            totalToApply = totalToApply - amountToApply
                            alreadyApplied = alreadyApplied + amountToApply

                        End If
                        row.Cells(5).Value = FormatCurrency(amountToApply, , , , , "$")
                    End If
                Next
            Else
                ' Manual and do-not-apply both start every row at zero; in manual mode the amounts
                ' are then typed into the editable column.
                For rowct As Integer = 0 To dgMain.Rows.Count - 1
                    dgMain.Rows(rowct).Cells(5).Value = FormatCurrency(0, , , , , "$")
                    alreadyApplied += xNullFunctions.decNull(dgMain.Rows(rowct).Cells(5).Value, 0, True)
                Next
            End If

            ' Balance is the payment less what this pass applied, so in auto mode a 100.00 payment
            ' fully spent shows $0.00.
            lblBalance.Text = FormatCurrency(mAmount - alreadyApplied, , , , , "$")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try

    End Sub
    Private Sub dgMain_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        Dim sw As Stopwatch
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)
        sw = Stopwatch.StartNew
        Try

            ' Rewrites the edited value as currency text, with null treated as 0, before the total
            ' is taken.
            dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatCurrency(xNullFunctions.decNull(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, 0, True), , , , , "$")

            Dim alreadyApplied As Decimal = 0

            ' Totals the sixth cell of every row rather than only the edited one, so the balance
            ' reflects the whole grid; a 100.00 payment with 30.00 and 20.00 entered shows $50.00.
            For rowct As Integer = 0 To dgMain.Rows.Count - 1
                alreadyApplied += xNullFunctions.decNull(dgMain.Rows(rowct).Cells(5).Value, 0, True)
            Next

            lblBalance.Text = FormatCurrency(mAmount - alreadyApplied, , , , , "$")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub

    Private Sub bwLoadOpenCharges_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadOpenCharges.DoWork
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)
        sw = Stopwatch.StartNew
        Try
            ' Runs on the worker thread; an exception is logged and rethrown so that it reaches
            ' the completion handler as e.Error.
            LoadOpenCharges_THREADED()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread: it queries the open charges and their applied payments, then
    ''' builds one tagged grid row per charge and adds it through the Invoke helpers, since controls
    ''' are not touched directly from this thread.
    ''' </summary>
    Private Sub LoadOpenCharges_THREADED()
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", False)

        sw = Stopwatch.StartNew

        Try

            Const transactionSQL As String = "EXEC LoadOpenCharges "
            Const applicationsSQL As String = "EXEC [LoadOpenChargeApplications] "

            Dim ds As New DataSet
            Dim sConString As String = ""
            Dim totalToApply As Decimal = mAmount
            Dim alreadyApplied As Decimal = 0

            Dim sSQL As String = ""
            ' The grid is emptied first, so a reload on a radio change does not append to the old
            ' rows.
            ClearDGRows_THREADSAFE(dgMain)

            ' Both procedures take the account id and the unit account id, and their results land
            ' in tables OC and AP of the same DataSet.
            sSQL = transactionSQL & xNullFunctions.iNull(mTAcctID, 1, True) & ", " & xNullFunctions.iNull(mUnitAccountID, 1, True)
            DT.SelectFill(sSQL, "OC", ds, sConString)

            sSQL = applicationsSQL & xNullFunctions.iNull(mTAcctID, 1, True) & ", " & xNullFunctions.iNull(mUnitAccountID, 1, True)
            DT.SelectFill(sSQL, "AP", ds, sConString)

            Dim emailSortType = SharedObjects.Globals.CCSettings.AppliedPaymentSortType(mClientID)
            ' Sort order decides grid order and therefore which charges auto-apply pays first:
            ' oldest-first sorts by posting date then precedence, and any other setting sorts by
            ' precedence then date.
            Dim drTrans As DataRow() = ds.Tables("OC").Select("", IIf(emailSortType = AlmeVo.Enums.AppliedPaymentSorting.OldestFirst, "PostingDate, Precedence", "Precedence, PostingDate"))


            For Each row As DataRow In drTrans
                Dim tempTrans As New Common_Objects.ARTransaction(row, 1)

                Dim dgvr As New DataGridViewRow
                Dim amountToApply As Decimal = 0

                'Get the AP's and add them
                Dim drAps As DataRow() = ds.Tables("AP").Select("ARTransactionID = " & xNullFunctions.iNull(tempTrans.ID, 1, True), "LastReversalDate DESC")
                For Each apRow As DataRow In drAps
                    Dim tempAPObj As New AppliedPaymentObject(apRow)

                    tempTrans.AppliedPaymentObjects.Add(tempAPObj)
                Next

                ' Only auto-apply, undisputed charges take TotalAppliedPayments from the TotalAP
                ' column here; other charges keep whatever the ARTransaction constructor set.
                If xNullFunctions.bNull(row("AutoApplyFlag"), 0, True) And Not xNullFunctions.bNull(row("InDispute"), 0, True) Then
                    tempTrans.TotalAppliedPayments = xNullFunctions.decNull(row("TotalAP"), 0, True)
                    ' This preview amount fills the sixth cell; SetPaymentApplications
                    ' recalculates the column after the load returns.
                    amountToApply = Math.Min(totalToApply, tempTrans.Amount - tempTrans.TotalAppliedPayments)

                    totalToApply = totalToApply - amountToApply
                    ' Sums prior applications, not this payment's share, for the label set below;
                    ' on a successful load SetPaymentApplications replaces that label.
                    alreadyApplied += tempTrans.TotalAppliedPayments
                End If

                ' The Tag carries the ARTransaction that Load, SetPaymentApplications and save
                ' validation read back by casting.
                dgvr.Tag = tempTrans

                ' Values go in this order: posting date, posting code, description, amount,
                ' remaining balance, and amount to apply, the last at index 5.
                CreateDGRow_THREADSAFE(dgMain, dgvr, New Object() {tempTrans.PostingDate.ToShortDateString, tempTrans.PostingCode.PostingCode,
                                                                   tempTrans.Description, FormatCurrency(tempTrans.Amount, , , , , "$"),
                                                                   FormatCurrency(tempTrans.Amount - tempTrans.TotalAppliedPayments, , , , , "$"),
                                                                   FormatCurrency(amountToApply, , , , , "$")})
                ' Disputed charges are tinted orange in two alternating shades chosen by the row
                ' count before this row is added: with 0 or 2 rows already present, the darker
                ' shade is used.
                If tempTrans.InDispute Then
                    If GetDGRowCount_THREADSAFE(dgMain) Mod 2 = 0 Then
                        SetDGRowBackColor_THREADSAFE(dgMain, dgvr, Color.FromArgb(248, 140, 0))
                    Else
                        SetDGRowBackColor_THREADSAFE(dgMain, dgvr, Color.FromArgb(255, 147, 7))
                    End If
                End If

                ' Added only after its cells, tag and colour are set, so the row is complete when
                ' it appears.
                AddDGRow_THREADSAFE(dgMain, dgvr)

            Next

            SetLabelText_THREADSAFE(lblBalance, FormatCurrency(mAmount - alreadyApplied, , , , , "$"))

            mOpenChargesLoaded = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    ''' <summary>
    ''' Reads a text box's text from any thread: off the UI thread it re-enters itself through
    ''' Invoke, which blocks until the UI thread returns the value.
    ''' </summary>
    Private Function GetTextBoxText_THREADSAFE(ByVal txt As ControlsLib.DJTextBox) As String
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {txt}, False)

        sw = Stopwatch.StartNew

        Try
            Dim res As String = ""
            If txt.InvokeRequired Then
                Dim d As New DEL_GetTextBoxText(AddressOf GetTextBoxText_THREADSAFE)
                res = CStr(Me.Invoke(d, New Object() {txt}))
            Else
                res = txt.Text
            End If

            Return res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Function
    Private Delegate Function DEL_GetTextBoxText(ByVal txt As ControlsLib.DJTextBox) As String

    ''' <summary>
    ''' Same marshalling pattern for setting a label's text; the caller waits until the UI thread
    ''' has set it.
    ''' </summary>
    Private Sub SetLabelText_THREADSAFE(ByVal lbl As Label, ByVal sText As String)
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {lbl, sText}, False)

        sw = Stopwatch.StartNew

        Try
            If lbl.InvokeRequired Then
                Dim d As New DEL_SetLabelText(AddressOf SetLabelText_THREADSAFE)
                Me.Invoke(d, New Object() {lbl, sText})
            Else
                lbl.Text = sText
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    Private Delegate Sub DEL_SetLabelText(ByVal lbl As Label, ByVal sText As String)

    ''' <summary>
    ''' Clears the grid's rows on the UI thread, invoking itself there when called from the worker.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DataGridView)
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {dg}, False)

        sw = Stopwatch.StartNew

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, New Object() {dg})
            Else
                dg.Rows.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DataGridView)

    ''' <summary>
    ''' Builds the row's cells from the values against the grid's columns on the UI thread; the row
    ''' is not yet in the grid.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {dg, dgvr, obj}, False)

        sw = Stopwatch.StartNew

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, obj})
            Else
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)

    ''' <summary>
    ''' Returns the grid's row count, read on the UI thread; the worker uses it to alternate the
    ''' disputed-row shades.
    ''' </summary>
    Private Function GetDGRowCount_THREADSAFE(ByVal dg As DataGridView) As Integer
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {dg}, False)

        sw = Stopwatch.StartNew

        Try
            Dim res As Integer = 0
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGRowCount(AddressOf GetDGRowCount_THREADSAFE)
                res = CInt(Me.Invoke(d, New Object() {dg}))
            Else
                res = dg.Rows.Count
            End If

            GetDGRowCount_THREADSAFE = res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Function
    Private Delegate Function DEL_GetDGRowCount(ByVal dg As DataGridView) As Integer

    ''' <summary>
    ''' Sets the row's default back colour on the UI thread.
    ''' </summary>
    Private Sub SetDGRowBackColor_THREADSAFE(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal bcol As Color)
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {dg, dgvr, bcol}, False)

        sw = Stopwatch.StartNew

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGRowBackColor(AddressOf SetDGRowBackColor_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, bcol})
            Else
                dgvr.DefaultCellStyle.BackColor = bcol
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    Private Delegate Sub DEL_SetDGRowBackColor(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal bcol As Color)

    ''' <summary>
    ''' Appends the finished row to the grid on the UI thread.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {dg, dgvr}, False)

        sw = Stopwatch.StartNew

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
    Private Delegate Sub DEL_AddDGRow(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)

    ''' <summary>
    ''' Runs on the UI thread once DoWork ends, normally or by exception. Storing e.Error before
    ''' closing the status dialog matters, because the close lets SetPaymentApplications resume and
    ''' read mLoadError.
    ''' </summary>
    Private Sub bwLoadOpenCharges_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadOpenCharges.RunWorkerCompleted
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)

        sw = Stopwatch.StartNew

        Try
            mLoadError = e.Error
            If Not fStatus Is Nothing Then fStatus.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub


    ''' <summary>
    ''' Handles all three radios. A switch fires once for the radio turned off and once for the one
    ''' turned on; the Checked test makes the reload run once per switch, and only after Load has
    ''' finished.
    ''' </summary>
    Private Sub rAutoApply_CheckedChanged(sender As Object, e As EventArgs) Handles rDoNotApply.CheckedChanged, rManualApply.CheckedChanged, rAutoApply.CheckedChanged

        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)

        sw = Stopwatch.StartNew

        Try

            ' Apply cells are editable only in manual mode.
            colApply.ReadOnly = Not rManualApply.Checked
            If Not bIsLoading And CType(sender, RadioButton).Checked Then SetPaymentApplications()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub

    ''' <summary>
    ''' Each Apply value is checked against the charge's remaining balance, and the first row over it is selected
    ''' with the dialog left open. The total may equal the payment but not exceed it. Only when both
    ''' checks pass does the dialog close with OK.
    ''' </summary>
    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)

        sw = Stopwatch.StartNew

        Try
            Dim sumApplied As Decimal = 0
            For Each dgvr As DataGridViewRow In dgMain.Rows
                sumApplied += xNullFunctions.decNull(dgvr.Cells(colApply.Index).Value, 0, True)

                Dim chargeTrans As Common_Objects.ARTransaction = CType(dgvr.Tag, Common_Objects.ARTransaction)
                ' Remaining balance is Amount less TotalAppliedPayments, so a charge of 80.00 with
                ' 50.00 already applied accepts at most 30.00 here.
                If xNullFunctions.decNull(dgvr.Cells(colApply.Index).Value, 0, True) > chargeTrans.Amount - chargeTrans.TotalAppliedPayments Then
                    MsgBox("You have attempted to apply an amount that is greater than the balance of the charge, please adjust application amounts.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    ' Selecting the row that failed points the user at it; all earlier rows
                    ' passed.
                    dgvr.Selected = True
                    Exit Sub
                End If
            Next

            If sumApplied > mAmount Then
                MsgBox("The amount of applied payments specified is greater than the amount of the payment, please adjust application amounts.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' Setting DialogResult closes the modal dialog with OK.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the dialog as cancelled without checking the grid.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Dim sw As Stopwatch

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, False)

        sw = Stopwatch.StartNew

        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Accounting.Deposit Entry.Post")
        End Try
    End Sub
End Class
