' Event handlers for the batch viewer: picking a batch in fBVH runs LoadBatchDetails and turns
' each result row into a BatchDetail, optionally filtered to one client. The rows are bound to
' gcMain, and the status bar shows count and totals. Filter changes raised by fBVF (batch type,
' date range) clear the detail grid, push the new criteria into fBVH and ask it to reload its
' batch list. The context menu and Open Transaction act on the focused grid row, and Open
' Transaction reloads the current batch afterwards. curBatch records the batch being shown, and
' each handler logs timing and rethrows faults.
Imports Caliber.BusinessLogic.Common.Shared
Imports Common_Objects

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Loads one batch into the grid; the grid, headers, ActionWord and menu captions all change to
    ''' match the batch family (AR transactions or invoice payments).
    ''' </summary>
    Private Sub fBVH_BatchSelected(b As Batch) Handles fBVH.BatchSelected
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {b}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The event can arrive after the form has closed, and touching disposed controls would
            ' throw, so the handler returns at once.
            If Me.IsDisposed Then
                Exit Sub
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Windows.Forms.Cursor.Show()
            Me.curBatch = b
            ' A ClientID of 0 means no client filter. mForcedClientID wins whenever it is
            ' positive: with fBVH.CurrentClientID = 5 and mForcedClientID = 9, only client 9 rows
            ' are kept.
            Dim ClientID As Integer = 0
            If fBVH IsNot Nothing Then ClientID = fBVH.CurrentClientID
            If mForcedClientID > 0 Then
                ClientID = mForcedClientID
            End If
            ' The status text is set and the strip refreshed before the slow query, because the UI
            ' thread is busy until loading ends and would not repaint on its own.
            sbMain.Text = "Loading... please wait"
            sbCount.Text = ""
            sbAmount.Text = ""
            StatusStrip1.Refresh()
            Dim ds As New DataSet
            Dim err As String = ""
            Dim tAmt As Decimal = 0
            Dim tNetAmount As Decimal = 0
            Dim sSQL As String = ""
            ' The description is only added when it differs from the type. With type "ACH" and
            ' description "ACH", the label reads "Batch Information:  ACH - " followed by the
            ' date.
            Me.lblText.Text = "Batch Information:  " & b.BatchType & " - " & IIf(b.BatchType <> b.BatchDescription, b.BatchDescription & " - ", "") & b.BatchDate
            Me.lblText.Refresh()
            ' DoEvents lets the label paint but also lets other events run, including closing the
            ' form, which is why IsDisposed is checked again further down.
            Application.DoEvents()

            ' The stored procedure call is built by string concatenation from the two integer
            ' results of iNull.
            sSQL = "EXEC LoadBatchDetails " & xNullFunctions.iNull(b.BatchID, 1, True) & ", " & xNullFunctions.iNull(b.BatchTypeID, 1, True)
            ' On a failed query the cursor and main status are reset and the method returns. The
            ' grid keeps whatever it showed before, though lblText already names the new batch.
            If Not Globals.DT.SelectFill(sSQL, "BD", ds, err) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                sbMain.Text = ""
                MsgBox(err, vbExclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            If Me.IsDisposed Then Exit Sub
            Dim CurList As New List(Of BatchDetail)
            ' These batch types hold AR transactions that can be reversed. A type matching neither
            ' this list nor "Invoice Payments" binds an empty list and leaves the headers and
            ' captions from the previous batch.
            If {"Lockbox", "Billing", "Late Fees", "ACH", "Interest", "Delinquency", "Deposit Entry", "Auto Fines", "CalPay Transaction", "Rental Owner Rents Transfer Batch", CORPORATE_BATCH_TYPE}.Contains(b.BatchType) Then
                Me.colUnitAccountNum.HeaderText = "Unit Account #"
                Me.colOwner.HeaderText = "Owner"
                Me.colDescription.HeaderText = "Description"
                ActionWord = "reverse"

                Me.bbiReverseChecked.Caption = "Reverse All Checked Transactions"
                Me.ReverseToolStripMenuItem.Text = "Reverse"

                For Each r As DataRow In ds.Tables("BD").Rows
                    If Me.IsDisposed Then Exit Sub
                    Dim cARTransaction As New ARTransaction(r, 1)
                    Dim row As New ControlsLib.DJDataGridViewRow
                    tAmt += Math.Abs(cARTransaction.Amount)
                    If Not cARTransaction.Reversed Then tNetAmount += Math.Abs(cARTransaction.Amount)
                    row.Tag = cARTransaction
                    Dim bAdd As Boolean = True

                    ' Rows for other clients are skipped only when a client filter is active
                    ' (ClientID > 0).
                    If ClientID > 0 AndAlso ClientID <> cARTransaction.ClientID Then
                        bAdd = False
                    End If
                    If Me.IsDisposed Then Exit Sub
                    If bAdd Then
                        ' Missing ClientName, AccountNumber, RefNumber, DisplayName and LastName1
                        ' values pass through sNull, so a null column does not stop the row from
                        ' loading.
                        CurList.Add(New BatchDetail(cARTransaction.ID, xNullFunctions.sNull(r.Item("ClientName"), 0, True), CDate(xNullFunctions.dNull(r.Item("PostingDate"), 0, True)), xNullFunctions.sNull(r.Item("AccountNumber"), 0, True), xNullFunctions.sNull(r.Item("RefNumber"), 0, True), xNullFunctions.sNull(r.Item("DisplayName"), 0, True), cARTransaction.Description, cARTransaction.Amount, xNullFunctions.sNull(r.Item("LastName1"), 0, True), cARTransaction))
                    End If


                Next r
            ElseIf b.BatchType = "Invoice Payments" Then
                ' Invoice payment batches reuse the same grid columns, relabelled as check number,
                ' vendor and invoices, and their action is voiding rather than reversing.
                Me.colUnitAccountNum.HeaderText = "Check #"
                Me.colOwner.HeaderText = "Vendor"
                Me.colDescription.HeaderText = "Invoices"
                ActionWord = "void"
                Me.bbiReverseChecked.Caption = "Void All Checked Transactions"
                Me.ReverseToolStripMenuItem.Text = "Void"
                For Each r As DataRow In ds.Tables("BD").Rows
                    If Me.IsDisposed Then Exit Sub
                    ' Each payment is built from the row together with the current connection
                    ' settings and the logged-in user's RefID.
                    Dim oPayment As New APClasses.Payment(r, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)


                    Dim row As New ControlsLib.DJDataGridViewRow
                    Dim inv As String = ""
                    tAmt += Math.Abs(oPayment.Amount)
                    If Not oPayment.Voided Then tNetAmount += Math.Abs(oPayment.Amount)

                    row.Tag = oPayment
                    Dim bAdd As Boolean = True
                    ' If reading the payment's ClientID throws, the row is kept rather than
                    ' filtered out.
                    Try
                        If ClientID > 0 AndAlso ClientID <> oPayment.ClientID Then
                            bAdd = False
                        End If
                    Catch ex As Exception
                        bAdd = True
                    End Try
                    If Me.IsDisposed Then Exit Sub
                    If bAdd Then
                        CurList.Add(New BatchDetail(oPayment.PaymentID, xNullFunctions.sNull(r.Item("ClientName"), 0, True), CDate(xNullFunctions.dNull(r.Item("PostingDate"), 0, True)), xNullFunctions.sNull(r.Item("AccountNumber"), 0, True), xNullFunctions.sNull(r.Item("RefNumber"), 0, True), xNullFunctions.sNull(r.Item("DisplayName"), 0, True), inv, oPayment.Amount, xNullFunctions.sNull(r.Item("LastName1"), 0, True), oPayment))
                    End If
                    ' DoEvents per row keeps the window responsive on large batches; the
                    ' IsDisposed check at the top of the loop stops work if the form was closed
                    ' meanwhile.
                    Application.DoEvents()
                Next r
            End If

            ' UpdateCountsAndAmounts and the context menu handlers rely on the data source being
            ' this List(Of BatchDetail).
            gcMain.DataSource = CurList

            ' Corporate batches have no owner or unit account to show, so those columns are hidden
            ' after binding.
            If b.BatchType.Equals(CORPORATE_BATCH_TYPE, StringComparison.OrdinalIgnoreCase) Then
                UpdateMCBColumnsVisibility()
            End If

            ' Column widths are fitted to the loaded data, then the first visible column is capped
            ' at 50 pixels.
            gvMain.BestFitColumns()
            If gvMain.VisibleColumns(0) IsNot Nothing Then
                gvMain.VisibleColumns(0).MaxWidth = 50
            End If

            ' Totals shown in the status bar are recomputed from the bound list.
            UpdateCountsAndAmounts()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Windows.Forms.Cursor.Show()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Columns are matched by caption, so the captions here must equal the grid's captions exactly;
    ''' a renamed column would silently stay visible.
    ''' </summary>
    Private Sub UpdateMCBColumnsVisibility()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim CorpHideColumns As New List(Of String) From {"Owner", "Unit Account #", "Last Name 1"}
            For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                If CorpHideColumns.Contains(c.Caption) Then
                    c.Visible = False
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Counts the bound rows and sums their signed amounts, showing a net figure only when reversed
    ''' rows contribute a nonzero sum.
    ''' </summary>
    Private Sub UpdateCountsAndAmounts()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim tAmt As Decimal = 0
            Dim tNetAmt As Decimal = 0
            sbMain.Text = ""
            ' Requires gcMain.DataSource to be a List(Of BatchDetail); after a clear it is
            ' Nothing, and this line would throw, so it is only called after binding.
            sbCount.Text = "Count:  " & CType(gcMain.DataSource, List(Of BatchDetail)).Count & "; "
            For Each b As BatchDetail In gcMain.DataSource
                tAmt += b.Amount
                ' tNetAmt collects the reversed amounts, and the net shown is total minus
                ' reversed. With rows of 100 and 50 where the 50 is reversed: tAmt = 150, tNetAmt
                ' = 50, net = 100.
                If b.Reversed Then
                    tNetAmt += b.Amount
                End If
            Next

            ' If the reversed amounts sum to zero (none reversed, or e.g. +50 and -50 both
            ' reversed), only the total is shown, with 2 digits; otherwise both figures are
            ' formatted with -1 digits.
            If tNetAmt = 0 Then
                sbAmount.Text = "Amount:  " & Functions.FormatCurrency(tAmt, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Else
                sbAmount.Text = "Amount:  " & Functions.FormatCurrency(tAmt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ", Net Amount:  " & Functions.FormatCurrency(tAmt - tNetAmt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            End If
            StatusStrip1.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of batch selection in fBVH clears the detail view unless bLoadingBatch is set, so
    ''' a stale batch is never shown beside a different selection.
    ''' </summary>
    Private Sub fBVH_SelectionChanged() Handles fBVH.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not bLoadingBatch Then
                gcMain.DataSource = Nothing
                Me.lblText.Text = "Batch Information"
                sbCount.Text = ""
                sbAmount.Text = ""
                Me.curBatch = Nothing
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The grid is cleared first, then the new type is set on fBVH before RefreshBatchJobs so the
    ''' reload uses it; curBatch is dropped because the shown batch may no longer be listed.
    ''' </summary>
    Private Sub fBVF_BatchTypeChanged(li As ListItem) Handles fBVF.BatchTypeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {li}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            gcMain.DataSource = Nothing
            Me.lblText.Text = "Batch Information"
            sbCount.Text = ""
            sbAmount.Text = ""
            fBVH.SelType = li.Value
            fBVH.RefreshBatchJobs()
            curBatch = Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The new range is always pushed into fBVH, but the batch list is only reloaded when type,
    ''' start or end differ from the last applied values. Repeating a range with identical dates
    ''' just clears the grid.
    ''' </summary>
    Private Sub fBVF_DateRangeChanged(iType As Integer, dStart As Date, dEnd As Date) Handles fBVF.DateRangeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {iType, dStart, dEnd}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            gcMain.DataSource = Nothing
            Me.lblText.Text = "Batch Information"
            sbCount.Text = ""
            sbAmount.Text = ""
            fBVH.SelDateType = iType
            fBVH.SelStart = dStart
            fBVH.SelEnd = dEnd
            If mCurrentType <> iType OrElse mCurrentStart <> dStart OrElse mCurrentEnd <> dEnd Then

                fBVH.RefreshBatchJobs()
                ' The remembered values are updated only after a reload, so they always describe
                ' what fBVH last loaded.
                mCurrentType = iType
                mCurrentStart = dStart
                mCurrentEnd = dEnd
            End If

            curBatch = Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Enables row actions from the focused row; row handles below 0 mean no data row is focused.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            OpenTransactionToolStripMenuItem.Enabled = (gvMain.FocusedRowHandle >= 0)

            ReverseToolStripMenuItem.Enabled = False
            ViewCheckToolStripMenuItem.Visible = False
            If gvMain.FocusedRowHandle >= 0 Then
                ' A row that is already reversed cannot be reversed again.
                ReverseToolStripMenuItem.Enabled = Not CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Reversed

                ' Check images are only looked up for AR transaction rows; payment rows never show
                ' View Check.
                If TypeOf CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag Is ARTransaction Then
                    ViewCheckToolStripMenuItem.Visible = IsBankDocumentAvailable(CType(CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag, ARTransaction).ID, AlmeVo.Enums.LockboxDocumentTypes.CheckImageFrontPayment)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the focused AR transaction; payment rows leave oART as Nothing and nothing happens.
    ''' </summary>
    Private Sub OpenTransactionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenTransactionToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim oART As Common_Objects.ARTransaction = Nothing
            Dim ds As New DataSet
            Dim err As String = ""
            Dim UA As Common_Objects.UnitAccount = Nothing
            Dim sSQL As String = ""
            Dim iFocusedRowHandle As Integer
            If gvMain.FocusedRowHandle >= 0 Then
                If TypeOf CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag Is ARTransaction Then
                    oART = CType(CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag, ARTransaction)
                End If
                ' The row handle is kept so focus can be restored after the batch is reloaded
                ' below.
                iFocusedRowHandle = gvMain.FocusedRowHandle
            End If

            If oART IsNot Nothing Then
                ' Ordinary batches open the unit account form; corporate batches go to the
                ' corporate account form instead.
                If Not IsCorporateAccountingBatch() Then
                    sSQL = "EXEC LoadUnitAccount " & xNullFunctions.iNull(oART.UnitAccountID, 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "UA", ds, err) Then
                        MsgBox(err, vbExclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    ' Only the first returned row is used, and its primary contact and unit are
                    ' loaded before the form needs them.
                    For Each r As DataRow In ds.Tables("UA").Rows
                        UA = New Common_Objects.UnitAccount(r, False)
                        UA.LoadPrimaryContact(err)
                        UA.LoadUnit(err)
                        Exit For ' there can only be 1
                    Next
                    If UA IsNot Nothing Then
                        ' The account form is sized and placed over the main window.
                        Dim oFrm = New frmTransactionAccount With {.Location = Globals.fMain.Location, .Size = Globals.fMain.Size}
                        oFrm.LoadForm(UA, oART, True)
                        ' ShowDialog throws on a form that is already visible, so it is hidden
                        ' first in case LoadForm showed it.
                        oFrm.Hide()
                        oFrm.ShowDialog()
                        oFrm.Dispose()
                        ' The batch is reloaded after the modal form closes so any change made
                        ' there shows in the grid and totals.
                        If curBatch IsNot Nothing Then fBVH_BatchSelected(curBatch)

                        ' Restoring the saved handle only applies if the grid view still has
                        ' focus.
                        If Me.gvMain.IsFocusedView Then
                            Me.gvMain.FocusedRowHandle = iFocusedRowHandle
                        End If
                    End If

                Else
                    ' Corporate transactions carry a negated UnitAccountID, so it is negated back:
                    ' an ID of -42 opens account 42. This form is modeless, and the batch is not
                    ' reloaded afterwards.
                    Dim oFrm As New frmMCBTransactionAccount(oART.ClientID, oART.UnitAccountID * -1, oART)
                    oFrm.LoadFormWithDetails(oART.UnitAccountID * -1, oART.TAcctID, False)
                    oFrm.Show()
                    oFrm.OpenTransactionDetail(oART.ID)

                End If


            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw ' re-throw exception so it is recorded by the parent logic
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

End Class
