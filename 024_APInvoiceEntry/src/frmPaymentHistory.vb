' Shows the payments made against one AP invoice in a grid and lets the user open any of them in a
' viewer dialog. The constructor keeps the invoice, and Load fills the grid through LoadPayments.
' LoadPayments runs a stored procedure, wraps each result row in a Payment object stored in the
' grid row's Tag, and colours voided, unprinted and ClientID -1 rows. btnView_Click, also reached
' by double-click, opens one of two viewers depending on ClientID and then rebuilds the grid.
' After the form closes, the caller reads what happened through NeedToSaveInvoice and
' NeedToReloadLineItems.
Imports AlmeVo
Public Class frmPaymentHistory
    Private curInvoice As APClasses.Invoice
    ''' <summary>
    ''' Lets the first activation clear the grid selection, so no row starts out selected and
    ''' SelectionChanged leaves btnView disabled. Later activations, such as returning from a viewer
    ''' dialog, keep the user's selection.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Set only in btnView_Click. Every view resets it first, so it reflects only the last payment
    ''' viewed through the frmViewPayment path.
    ''' </summary>
    Private bNeedToSaveInvoice As Boolean = False
    ''' <summary>
    ''' Only ever moves from False to True while the form is open, because btnView_Click ORs each
    ''' viewer's PaymentVoided into it.
    ''' </summary>
    Private bNeedToReloadLineItems As Boolean = False

    Public ReadOnly Property NeedToSaveInvoice As Boolean
        Get
            Return bNeedToSaveInvoice
        End Get
    End Property

    Public ReadOnly Property NeedToReloadLineItems As Boolean
        Get
            Return bNeedToReloadLineItems
        End Get
    End Property

    ''' <summary>
    ''' The invoice reference is kept and later handed to frmViewPayment; this form never reassigns
    ''' inv.
    ''' </summary>
    Public Sub New(ByRef inv As APClasses.Invoice)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        curInvoice = inv
    End Sub

    Private Sub frmPaymentHistory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Every handler follows this pattern: log entry with its arguments, time the body with a
        ' stopwatch, log and rethrow any exception so it still reaches the caller, and log the
        ' elapsed time in Finally even when the body fails.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Runs only on the first Activated event; returning focus from a dialog raises
            ' Activated again.
            If bIsFirst Then
                dgMain.ClearSelection()
                bIsFirst = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmPaymentHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Right-aligns the amount header to sit over the currency strings that LoadPayments
            ' writes into that column.
            colAmount.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            LoadPayments()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub LoadPayments()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Rows are cleared so a reload after viewing does not duplicate them. lblCD is hidden
            ' again and re-shown only if the new data still contains a ClientID -1 payment.
            dgMain.Rows.Clear()
            lblCD.Visible = False

            Dim cmd As String
            cmd = ""
            If curInvoice IsNot Nothing Then
                Dim dsPayments As New DataSet
                Dim ErrMsg As String = ""

                ' The invoice ID, passed through iNull, is concatenated into the EXEC text as the
                ' procedure's argument. If curInvoice is Nothing, the grid is simply left empty.
                cmd = "EXEC LoadPaymentsAP " & xNullFunctions.iNull(curInvoice.InvoiceID, 1, True)
                Globals.DT.SelectFill(cmd, "P", dsPayments, ErrMsg)
                For Each dr As DataRow In dsPayments.Tables("P").Rows
                    Dim NewRow As New DataGridViewRow
                    Dim PayObj As New APClasses.Payment(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    ' The Tag is the only link from a grid row back to its payment. btnView_Click
                    ' and chkShowVoids_CheckedChanged both cast it back.
                    NewRow.Tag = PayObj
                    ' Uses the same visibility rule as chkShowVoids_CheckedChanged. For example, a
                    ' voided payment with the box unchecked gives False Or False, so the row is
                    ' hidden.
                    NewRow.Visible = chkShowVoids.Checked Or Not PayObj.Voided
                    ' Voided is tested first, so a payment that is both voided and unprinted gets
                    ' the yellow strikeout style, not the green one.
                    If PayObj.Voided Then
                        NewRow.DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139)
                        NewRow.DefaultCellStyle.Font = New Font(dgMain.DefaultCellStyle.Font, FontStyle.Strikeout)
                    ElseIf Not PayObj.Printed Then
                        NewRow.DefaultCellStyle.BackColor = Color.DarkSeaGreen
                    End If
                    Dim CheckAsStr As String = ""

                    ' A CheckNumberSeries of -2 shows the text On-Line instead of a check number.
                    If xNullFunctions.iNull(dr("CheckNumberSeries"), 0, True) = -2 Then
                        CheckAsStr = "On-Line"
                    Else
                        CheckAsStr = xNullFunctions.iNull64(dr("CheckNumber"), 0, True, Nothing).ToString()
                    End If

                    ' The values must follow the grid's column order: date, check, memo, amount.
                    ' The amount is formatted with FormatCurrency, so it uses the current
                    ' culture's currency format.
                    NewRow.CreateCells(dgMain, New Object() {CDate(xNullFunctions.dNull(dr("PaymentDate"), 0, True)).ToShortDateString(), CheckAsStr, xNullFunctions.sNull(dr("Memo"), 0, True), FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing))})

                    ' This styling is applied after the voided and unprinted styles, so it
                    ' replaces their text colour while keeping their back colour. Setting the
                    ' selection colour too keeps these rows distinct when selected.
                    If PayObj.ClientID = -1 Then
                        NewRow.DefaultCellStyle.ForeColor = Color.DarkRed
                        NewRow.DefaultCellStyle.SelectionBackColor = Color.DarkRed
                        lblCD.Visible = True
                    End If

                    dgMain.Rows.Add(NewRow)
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Only the first selected row is viewed; with nothing selected the click does nothing.
            If dgMain.SelectedRows.Count > 0 Then
                Dim PaymentObj = CType(dgMain.SelectedRows(0).Tag, APClasses.Payment)
                ' ClientID -1 payments open the check-printing viewer. Its dialog result changes
                ' neither flag, so viewing such a payment just leaves bNeedToSaveInvoice False.
                If PaymentObj.ClientID = -1 Then
                    bNeedToSaveInvoice = False

                    Dim frm As New APVBCheckPrinting.frmCDViewPayment(Globals.DT, SharedObjects.Globals.gUsr)
                    bNeedToSaveInvoice = False
                    frm.Payment = CType(dgMain.SelectedRows(0).Tag, APClasses.Payment)
                    frm.LoadPayment(PaymentObj.PaymentID)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    End If
                    frm.Dispose()
                Else
                    ' All other payments open frmViewPayment, which also receives the invoice.
                    ' Only an OK result copies its save and void outcomes back into this form's
                    ' flags.
                    With New AP.frmViewPayment(Globals.DT)
                        bNeedToSaveInvoice = False
                        .Invoice = curInvoice
                        .Payment = CType(dgMain.SelectedRows(0).Tag, APClasses.Payment)
                        .LoadPayment(PaymentObj.PaymentID)
                        If .ShowDialog = Windows.Forms.DialogResult.OK Then
                            bNeedToSaveInvoice = .NeedToSaveInvoice
                            ' A void changes the invoice's lines, so the caller is told to reload
                            ' them; once set, a later view leaves it set.
                            bNeedToReloadLineItems = bNeedToReloadLineItems Or .PaymentVoided
                        End If
                        .Dispose()
                    End With
                End If
                ' Rebuilds the grid from the database after either viewer closes, so a void or
                ' print made in the dialog shows up in the row styles.
                LoadPayments()
                dgMain.Refresh()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Double-clicking reuses the View path. PerformClick raises no Click while btnView is
            ' disabled, so nothing opens without a selection.
            btnView.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Clicking empty grid space drops the selection, which in turn disables btnView
            ' through SelectionChanged.
            If dgMain.HitTest(e.X, e.Y).Equals(DataGridView.HitTestInfo.Nowhere) Then
                dgMain.ClearSelection()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgMain.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' bShowVoids ends up True when at least one row is displayed. With the box checked
            ' every row is visible, so the row count is enough; otherwise rows are scanned until
            ' the first visible one is found.
            Dim bShowVoids As Boolean = False

            If chkShowVoids.Checked Then
                bShowVoids = dgMain.Rows.Count > 0
            Else
                For Each Row As DataGridViewRow In dgMain.Rows
                    If Row.Visible Then
                        bShowVoids = True
                        Exit For
                    End If
                Next
            End If
            ' When nothing is displayed, a message is drawn over the empty grid. For example, two
            ' payments that are both voided, with the box unchecked, leave no visible row, so the
            ' text appears.
            If Not bShowVoids Then
                Using fntMessage As New System.Drawing.Font("Tahoma", 10, System.Drawing.FontStyle.Regular)
                    e.Graphics.DrawString("No Payments Have Been Made On This Invoice", fntMessage, System.Drawing.Brushes.Blue, 6, 26)
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' View is usable only while a row is selected. Together with the first-activation
            ' clear and the click-on-nothing clear, this keeps btnView_Click from opening a viewer
            ' with no row chosen.
            btnView.Enabled = dgMain.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub chkShowVoids_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowVoids.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Toggles visibility on the existing rows without re-querying, applying the same rule
            ' LoadPayments uses when it builds each row.
            For Each Row As DataGridViewRow In dgMain.Rows
                Dim objPayment = CType(Row.Tag, APClasses.Payment)
                Row.Visible = (chkShowVoids.Checked Or Not objPayment.Voided)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmPaymentHistory_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Paints the form's background gradient over its whole client area.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
