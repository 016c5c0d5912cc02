' Partial form logic for a transaction account ledger: it matches a refund against existing
' invoices, opens request forms from a context menu, shows a transaction detail viewer, and styles
' and repaints the grid. ShouldWeUseAnExistingInvoice reads mCurUnitAccount, a stored procedure
' result and the caller's line items, then asks the user before returning an invoice ID. The
' detail viewer is kept in fView, and a reload of the account depends on what the viewer changed.
' Row colours come from CustomColors, indexed by grid row handle. Every handler wraps its body in
' MethodTimeLogger Enter, Fault and Log calls around a stopwatch, so each exit path is timed.
Imports Common_Objects
Imports CaliberData
Imports AlmeVo
Imports System.Reflection

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView

    ''' <summary>
    ''' Returns True, with iInvoiceID set, only when the user agrees to link to a matching invoice.
    ''' An invoice matches when its total row count equals lLineItems.Count and every line item has
    ''' a row with the same expense GL account and amount. For example, line items (account 10,
    ''' 50.00) and (account 20, 25.00) match invoice 7 only if invoice 7 has exactly two rows and
    ''' both pairs are among them.
    ''' </summary>
    Private Function ShouldWeUseAnExistingInvoice(b As Bucket, lLineItems As List(Of Abstracts.AP.APInvoiceLineItemAbs), iPayeeID As Integer, amt As Decimal, ByRef iInvoiceID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {b, lLineItems, iPayeeID, amt, iInvoiceID}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Any exception in here, including a failed cast of b.Tag or a database error, is
            ' swallowed and the method falls through to Return False, so the outer Fault logging
            ' never sees it.
            Try
                Dim lParams As ArrayList
                Dim str As String = ""

                lParams = New ArrayList
                lParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input, 0))
                lParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, amt, "@Amount", ParameterDirection.Input, 0))
                ' The unit account comes from form state, so mCurUnitAccount must be set before
                ' this is called.
                lParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))

                Dim ds As New DataSet
                ' The result table is named "INV" but is later read as "Inv". DataTableCollection
                ' lookups fall back to a case-insensitive match, so both names reach the same
                ' table.
                If Globals.DT.ExecuteSPFill("[FindExistingInvoice]", CType(lParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "INV", ds, str) Then
                    If ds.Tables("INV").Rows.Count > 0 Then
                        Dim linvs As New ArrayList
                        Dim lastinv As Integer = 0

                        ' Keeps only rows whose payment GL account equals the debit GL account of
                        ' the bucket's PostingCode. A null account becomes 0.
                        Dim dr() As DataRow = ds.Tables("Inv").Select("PaymentGLAccountID = " & xNullFunctions.iNull(CType(b.Tag, PostingCode).DebitGLAcctID, 0, True))

                        For i = 0 To dr.Length - 1
                            Dim r = dr(i)
                            ' lastinv only skips consecutive rows for the same invoice, so this
                            ' relies on the selected rows being grouped by InvoiceID.
                            If lastinv <> xNullFunctions.iNull(r.Item("InvoiceID"), 0, True) Then
                                lastinv = xNullFunctions.iNull(r.Item("InvoiceID"), 0, True)
                                Dim b1 As Boolean = True
                                ' The count is taken over all rows of the invoice, not just the
                                ' payment-account rows above. An invoice with three rows can never
                                ' match two line items.
                                If ds.Tables("Inv").Select("InvoiceID = " & xNullFunctions.iNull(r.Item("InvoiceID"), 1, True)).Count = lLineItems.Count Then

                                    For Each lr In lLineItems
                                        ' The amount is formatted with the invariant culture so
                                        ' the filter expression always uses a period, for example
                                        ' 25.50 rather than 25,50 under a comma-decimal locale.
                                        If ds.Tables("INV").Select("InvoiceID = " & xNullFunctions.iNull(r.Item("InvoiceID"), 1, True) & " AND ExpenseGLAccountID = " & xNullFunctions.iNull(lr.ExpenseGLAccount.AccountID, 1, True) & " AND LineItemAmount = " & Convert.ToString(xNullFunctions.decNull(lr.Amount, 1, True, Nothing), System.Globalization.CultureInfo.InvariantCulture)).Length <= 0 Then
                                            b1 = False
                                            Exit For
                                        End If
                                    Next
                                Else
                                    b1 = False
                                End If
                                If b1 Then
                                    linvs.Add(xNullFunctions.iNull(r.Item("InvoiceID"), 0, True))
                                End If
                            End If
                        Next

                        If linvs.Count > 0 Then
                            ' The wording switches between singular and plural depending on the
                            ' number of candidate invoices. Only a Yes answer continues.
                            If MsgBox("There " & IIf(linvs.Count = 1, " is an existing invoice for this owner.  Would you like to link the refund to that invoice?",
                              " are existing invoices for this owner.  Would you like to link this refund to an existing invoice?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Existing Invoice") = MsgBoxResult.Yes Then
                                ' With a single candidate the user is not asked to choose, and its
                                ' ID is returned directly.
                                If linvs.Count = 1 Then
                                    iInvoiceID = linvs(0)
                                    Return True
                                Else
                                    ' multiple invoices
                                    Using f As New frmSelectFromDatagrid(linvs, ds, True)
                                        ' The picker receives the candidate IDs and the full
                                        ' result set. If the user cancels, iInvoiceID is left
                                        ' unchanged and execution falls through to Return False.
                                        If f.ShowDialog() = DialogResult.OK Then
                                            iInvoiceID = f.SelectedInvoiceID
                                            Return True
                                        End If
                                    End Using
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            ' Reached when there are no rows, no candidate matches, the user answers No, the
            ' picker is cancelled, or the inner Try caught an exception.
            Return False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the exception with its original stack trace after it is
            ' logged.
            Throw
        Finally
            ' Finally runs even after the Return statements above, so the elapsed time is logged
            ' on every exit.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Function

    ''' <summary>
    ''' The four request menu handlers differ only in the AccountingRequestTypes value passed to
    ''' LoadRequestForm.
    ''' </summary>
    Private Sub RequestNewEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestNewEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            LoadRequestForm(AlmeVo.Enums.AccountingRequestTypes.RecordANewEntry, True)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub RequestCorrectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestCorrectionToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            LoadRequestForm(AlmeVo.Enums.AccountingRequestTypes.RecordACorrection, True)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub

    Private Sub RequestReversalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestReversalToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            LoadRequestForm(AlmeVo.Enums.AccountingRequestTypes.RecordAReversal, True)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub

    Private Sub RequestRefundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestRefundToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            LoadRequestForm(AlmeVo.Enums.AccountingRequestTypes.RecordARefund, True)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub

    Private Sub ViewDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' A new viewer is created on each click, sized and positioned from this form's width
            ' and location.
            fView = New frmViewARTransactionRecord(Me.Width, Me.Location)
            Me.Cursor = Cursors.WaitCursor
            Try
                ' If loading fails, the cursor is reset, the message is shown and the viewer is
                ' never displayed. Exit Sub still runs the outer Finally, so timing is logged.
                LoadDetailsThreaded()

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try

            Try
                Me.Cursor = Cursors.Default
                ShowFRMView_THREADSAFE()
                ' The first selected row handle is used directly as an index into ARTCollection,
                ' which assumes grid order matches collection order. With no row selected,
                ' indexing the empty array throws, and the empty Catch below swallows it.
                Dim t As ARTransaction = ARTCollection(gvmain.GetSelectedRows()(0))

                Dim b As Boolean = t.ShowReversal

                ' Reversals are shown only when the checkbox is ticked and the transaction either
                ' is reversed or has a reversal. For example, ticked with Reversed False and
                ' ReversalID 0 gives False.
                t.ShowReversal = fView.chkShowReversal.Checked And (t.Reversed Or t.ReversalID > 0)
                ' The account is reloaded only when the reversal flag changed or the viewer
                ' reports that it needs a reload. Otherwise the grid is left as is.
                If b <> t.ShowReversal Or (fView.NeedToReload) Then
                    ReloadThisTransactionAccount()

                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub


    ''' <summary>
    ''' Performs no drawing of its own. Each paint only records a log entry and its timing.
    ''' </summary>
    Private Sub frmTransactionAccount_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try


    End Sub

    Private Sub dgMain_Resize(sender As Object, e As EventArgs) Handles dgMain.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Defines 12-pixel strips just left and right of the grid. Invalidate followed by
            ' Update forces those strips to repaint immediately after a resize.
            lRect = New Rectangle(0, dgMain.Top, 12, dgMain.Bottom)
            rRect = New Rectangle(dgMain.Right, dgMain.Top, 12, dgMain.Bottom)
            Invalidate(lRect)
            Invalidate(rRect)
            Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub gvmain_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gvmain.PopupMenuShowing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Setting Allow to False suppresses the grid's built-in popup menu on every
            ' right-click.
            e.Allow = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub

    Private Sub gvmain_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvmain.RowClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' A row click reuses the selection-changed logic with empty arguments, and any
                ' exception from it is ignored.
                dgMain_SelectionChanged(sender, New DevExpress.Data.SelectionChangedEventArgs())
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try


    End Sub

    Private Sub gvmain_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvmain.RowStyle
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' CustomColors is indexed by row handle. Negative handles, which DevExpress uses
                ' for group and special rows, and handles past the end of the list are skipped.
                If CustomColors IsNot Nothing Then
                    If e.RowHandle > -1 And e.RowHandle < CustomColors.Count Then
                        Dim c As Color = CType(CustomColors(e.RowHandle), Color)

                        ' Transparent marks a row with no custom colour, so the default style is
                        ' kept.
                        If c <> Color.Transparent Then
                            e.HighPriority = True

                            ' The first selected row drops the high-priority style so the
                            ' selection highlight stays visible.
                            If gvmain.SelectedRowsCount > 0 Then
                                If e.RowHandle = gvmain.GetSelectedRows()(0) Then
                                    e.HighPriority = False

                                End If
                            End If
                            If e.HighPriority Then
                                e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical

                                ' The vertical gradient runs from BackColor at the top to
                                ' BackColor2 at the bottom. Dark text, such as black (0,0,0),
                                ' fades from the default background into the custom colour. Light
                                ' text, such as white (255,255,255), starts from the custom colour
                                ' and fades into the default.
                                If (e.Appearance.ForeColor.R < 125) And (e.Appearance.ForeColor.G < 125) And (e.Appearance.ForeColor.B < 125) Then
                                    e.Appearance.BackColor2 = CType(CustomColors(e.RowHandle), Color)
                                Else
                                    e.Appearance.BackColor2 = e.Appearance.BackColor
                                    e.Appearance.BackColor = CType(CustomColors(e.RowHandle), Color)
                                End If
                            End If
                        End If
                    End If
                End If


            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub


End Class
