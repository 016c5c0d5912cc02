' Keeps the billing preview grid, its batch totals panel and a type-ahead combo box in step with
' each other. Rows leave the grid by parent source ID, by tag or by checkbox. After a parent-based
' removal, CalculateTotals sums the amount column into mTotal and mTotalCount and forces a
' repaint, and the pnlTotals Paint handler draws those two fields. The theString buffer carries
' the combo's search text across keypresses until the combo loses focus. bBillingRecordLoading and
' mSuspended turn totalling off while rows are being loaded or the form is suspended.
Imports System.Math
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.enums
Imports ControlsLib.DJDataGridView
Imports ControlsLib.LibMisc
Imports ControlsLib.LibModuleDecs
Imports DevExpress.XtraEditors
Imports AlmeVo.Globals

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub fBST_RemoveRowsByParent(ByVal arBR As System.Collections.ArrayList) Handles Me.RemoveRowsByParent
        ' Layout stays suspended while rows are removed and is resumed only after the refresh.
        ' Totals are recalculated last, so they count only the rows that remain.
        DGMainSuspendLayout_THREADSAFE()
        Dim rowsToRemove As New System.Collections.ArrayList
        For Each r As DataGridViewRow In dgMain.AllRows
            ' A row matches when its Tag is a BillingTransactionRecord whose SourceID is in arBR.
            ' Rows with any other kind of Tag are kept.
            If TypeOf r.Tag Is Common_Objects.BillingTransactionRecord AndAlso arBR.Contains(DirectCast(r.Tag, Common_Objects.BillingTransactionRecord).SourceID) Then
                rowsToRemove.Add(r)
            End If
        Next
        If rowsToRemove.Count > 0 Then
            For Each r As DataGridViewRow In rowsToRemove
                RemoveDGRow_THREADSAFE(dgMain, r)
            Next
        End If
        RefreshDG_THREADSAFE()
        Application.DoEvents()
        DGMainResumeLayout_THREADSAFE()
        CalculateTotals()
    End Sub

    Private Sub fBST_RemoveSpecificRows(ByVal ar As System.Collections.ArrayList) Handles Me.RemoveSpecificRows
        If ar IsNot Nothing Then
            ' AllRows is a copy, so a removal does not change the list being walked.
            For Each r As DataGridViewRow In dgMain.AllRows
                If r.Tag IsNot Nothing AndAlso ar.Contains(r.Tag) Then
                    dgMain.RemoveRow(r)
                End If
            Next
        End If
    End Sub

    Private Sub cb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyDown
        ' Down opens a closed dropdown. Marking the key handled stops the combo from moving its
        ' selection as well.
        If e.KeyValue = Keys.Down And Not cb.DroppedDown Then
            cb.DroppedDown = True
            e.Handled = True
        End If
    End Sub

    Private Sub cb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cb.KeyPress
        Dim found As Boolean = False

        ' An empty buffer, as after cb_Leave, is seeded from the selected text, or else from the
        ' whole text, so that typing continues from what is shown.
        If theString = "" Then
            If cb.SelectedText <> "" Then
                theString = cb.SelectedText
            ElseIf cb.Text <> "" Then
                theString = cb.Text
            End If
        End If

        ' When the text is not wholly selected, Backspace drops the buffer's last character. Other
        ' keys are appended to it.
        If Asc(e.KeyChar) = Keys.Back And cb.SelectedText <> cb.Text Then
            If theString.Length > 0 Then
                theString = theString.Substring(0, theString.Length - 1)
            End If
        Else
            theString &= e.KeyChar.ToString
        End If

        If theString <> "" Then
            ' The first item that contains the buffer, ignoring case, wins. For example, a buffer
            ' of "ac" matches "Black" at position 2, so characters 2 to 3 are selected and the
            ' typed part is highlighted. Handled keeps the key from also being inserted.
            For i As Integer = 0 To cb.Items.Count - 1
                If cb.Items(i).ToString.ToLower.Contains(theString.ToLower) Then
                    cb.SelectedIndex = i
                    cb.Text = cb.Items(i).ToString
                    cb.Select(cb.Items(i).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                    found = True
                    e.Handled = True
                    Exit For
                End If
            Next
            ' With no match, mMustMatch clears both the buffer and the text. Otherwise the buffer
            ' is reset to whatever text the combo holds.
            If Not found Then
                cb.SelectedIndex = -1
                If mMustMatch Then
                    theString = ""
                    cb.Text = ""
                Else
                    theString = cb.Text
                End If
            End If
        ElseIf cb.Text <> "" And mMustMatch Then
            cb.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs on the combo box's Leave event and resets the search buffer.
    ''' </summary>
    Private Sub cb_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb.Leave
        theString = ""
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub RemoveCheckedItemsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveCheckedItemsToolStripMenuItem.Click
        Dim rowsToRemove As New System.Collections.ArrayList
        For Each r As DataGridViewRow In dgMain.Rows
            ' The first cell holds the row's checkbox, and the final row is never removed. Rows
            ' are collected first and then removed, so the Rows collection is not changed while it
            ' is being walked.
            If r.Cells(0).Value And r.Index < dgMain.RowCount - 1 Then
                rowsToRemove.Add(r)
            End If
        Next
        For Each r As DataGridViewRow In rowsToRemove
            dgMain.Rows.Remove(r)
        Next
    End Sub

    Private Sub RemoveAllItemsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveAllItemsToolStripMenuItem.Click
        dgMain.Rows.Clear()
    End Sub

    Private Sub dgMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        If bBillingRecordLoading Then Exit Sub
    End Sub

    Private Sub UpdatePnlTotals_THREADSAFE()
        Dim d As DEL_UpdatePnlTotals
        ' Off the UI thread, the method calls itself through Invoke and so runs the Else branch on
        ' the UI thread. Invalidate followed by Update repaints at once, and the repaint reads the
        ' new mTotal.
        If pnlTotals.InvokeRequired Then
            d = New DEL_UpdatePnlTotals(AddressOf UpdatePnlTotals_THREADSAFE)
            Me.Invoke(d)
        Else
            Me.pnlTotals.Invalidate()
            Me.pnlTotals.Update()
        End If
    End Sub

    Private Sub CalculateTotals()
        Dim gTotal As Decimal
        Dim gTotalCount As Integer

        ' While loading or suspended, the previous mTotal and mTotalCount are kept unchanged.
        If bBillingRecordLoading Then Exit Sub

        If mSuspended Then Exit Sub

        Try
            gTotal = 0
            gTotalCount = 0
            Dim amountDGColIndex As Integer = dgMain.Columns.IndexOf(colAmount)

            ' The enhanced path builds a row-to-DataRow lookup once and reads each amount through
            ' it. The other path reads each amount straight from the grid cell.
            If Common_Objects.Globals.gEnhancedBillingPosting Then
                Dim rows As List(Of DataGridViewRow) = dgMain.AllRows
                Dim rowToDataRow As Dictionary(Of DataGridViewRow, DataRow) = BuildDGRDataRowLookup()

                For i As Integer = 0 To rows.Count - 1
                    Try
                        gTotal += LookupDGCellValue(rowToDataRow, rows(i), colAmount.Index)
                        gTotalCount += 1
                    Catch ex As Exception
                        ' If any row's amount cannot be read, the method exits before storing
                        ' anything, so a partial sum is never shown.
                        Exit Sub
                    End Try
                Next
            Else
                For i As Integer = 0 To dgMain.AllRows.Count - 1
                    Try
                        Dim r As DataGridViewRow = dgMain.AllRows(i)
                        gTotal += dgMain.GetCellValue(r, colAmount.Index)
                        gTotalCount += 1
                    Catch ex As Exception
                        Exit Sub
                    End Try
                Next
            End If

            mTotal = gTotal
            mTotalCount = gTotalCount

            UpdatePnlTotals_THREADSAFE()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub pnlTotals_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTotals.Paint
        If mSuspended Then Exit Sub
        ' The total is drawn 4 pixels in from the top-right corner and the count 4 pixels in from
        ' the bottom-right corner. For example, a 300-pixel-wide panel with a 120-pixel string
        ' puts the text at x = 176.
        pnlTotals.Height = 40
        Dim s As String = ""
        s = "Batch Total: " & Functions.FormatCurrency(mTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
        e.Graphics.DrawString(s, btnPost.Font, Brushes.Black, pnlTotals.Width - e.Graphics.MeasureString(s, btnPost.Font).Width - 4, 4)

        s = ""
        s = "Record Count: " & mTotalCount.ToString
        e.Graphics.DrawString(s, btnPost.Font, Brushes.Black, pnlTotals.Width - e.Graphics.MeasureString(s, btnPost.Font).Width - 4, pnlTotals.Height - e.Graphics.MeasureString(s, btnPost.Font).Height - 4)
    End Sub

    Private Sub pbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbPrint.Click
        Try
            Dim ReportTitle As String = "Billing Preview Report"
            Const ReportSubTitle As String = ""
            Dim ReportError As String = ""

            ' The report is built directly from the grid's current rows, using the global
            ' connection settings and user.
            Dim oReport As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), Me.dgMain, ReportTitle, ReportSubTitle, 1)

            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' RunReport returns False and fills ReportError when it fails. Every branch restores
            ' the cursor before showing either the message or the viewer.
            If Not oReport.RunReport(ReportError) Then
                Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(ReportError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                Cursor.Current = Cursors.Default
                Application.DoEvents()
                ReportGenUtility.Functions.ShowReportViewer(oReport)
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

End Class
