' Handles the invoice form's keyboard navigation and display for the line-item grid, opens the
' expense reclass and payment details dialogs, runs type-ahead matching in the company combobox,
' and adds, edits, deletes and views the invoice's notes. The handlers share form state:
' curInvoice supplies the invoice, its payments and its notes, and theString carries the
' combobox's typed text from one keystroke to the next until the box loses focus. Each note lives
' in its grid row's Tag, so edit, delete and view all act on the first selected row. Most handlers
' end by calling FsThemeFix.
Imports CaliberData
Imports CaliberData.Models.AP
Imports SharedObjects

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Local Variables"

#End Region

#Region "New DevExpress GridView Events"
    ''' <summary>
    ''' Handling both KeyDown and EditorKeyDown catches Tab whether or not a cell editor is open.
    ''' When an empty-row entry run is active, there is more than one row, and Tab is pressed on the
    ''' last visible column, the handler sends Ctrl+Tab to move focus onward. It also clears the
    ''' empty-row state and marks the key handled so the grid does not also move to the next cell.
    ''' </summary>
    Private Sub dgILIS_EditorKeyDown(sender As Object, e As KeyEventArgs) Handles dgILIS.KeyDown, dgILIS.EditorKeyDown
        If e.KeyCode = Keys.Tab Then
            If mbRunningEmptyRow AndAlso gvILIS.RowCount > 1 Then
                If gvILIS.FocusedColumn.VisibleIndex = gvILIS.VisibleColumns.Count - 1 Then
                    SendKeys.Send("^{TAB}")
                    mbRunningEmptyRow = False
                    mbEmptyRowCount = 0
                    e.Handled = True
                End If
            End If

            ' Reads the live keyboard state, because the KeyCode checked above is Tab alone.
            Dim shiftDown As Boolean = ((Control.ModifierKeys And Keys.Shift) = Keys.Shift)
            ' Shift+Tab leaves the grid backward only from the first visible column, and only on
            ' row handle 0 or on a negative handle, such as the new-item row, when the grid has
            ' just one row. Since Shift is still held, the sent Ctrl+Tab arrives as
            ' Ctrl+Shift+Tab. The key is not marked handled here.
            If shiftDown AndAlso gvILIS.FocusedColumn.VisibleIndex = 0 And (gvILIS.FocusedRowHandle = 0 Or (gvILIS.FocusedRowHandle < 0 And gvILIS.RowCount = 1)) Then SendKeys.Send("^{TAB}")
        End If
        FsThemeFix()
    End Sub
    Private Sub gvILIS_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvILIS.CustomColumnDisplayText
        ' A missing value in the Search column shows as blank instead of the grid's default text.
        If e.Column.FieldName = "Search" Then
            If e.Value Is Nothing Then
                e.DisplayText = ""
            End If
        End If
        FsThemeFix()
    End Sub

#End Region

    Private Sub ReclassExpenseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReclassExpenseToolStripMenuItem.Click
        Try
            ' The selection count only gates the action. The line item comes from the focused row
            ' through the form's default indexer.
            If gvILIS.SelectedRowsCount > 0 Then
                Dim curRow As Integer = 0
                curRow = gvILIS.FocusedRowHandle
                Dim curLI As APClasses.InvoiceLineItem = Me(curRow)
                Dim PostingDate As Date
                ' Accrual invoices post on the invoice posting date. Any other basis uses the date
                ' of the first payment in the list, and an empty list throws here, so the error is
                ' only logged.
                If curInvoice.APBasis = AlmeVo.Enums.AccountingBasis.AccrualBasis Then
                    PostingDate = curInvoice.PostingDate
                Else
                    PostingDate = curInvoice.Payments(0).paymentdate
                End If
                ' The absolute amount is passed, so a line of -250 reaches the dialog as 250, and
                ' VendorCredit carries the sign's meaning separately.
                Dim frm As New frmReclassExpense(curClientID, Math.Abs(curLI.Amount), PostingDate, curLI.Description, curLI.ExpenseGLAccountID, curLI.LineItemID, curLI.VendorCredit, curInvoice.InvoiceID, curLI.CostCenterID)
                frm.ShowDialog()
            End If
        Catch ex As Exception
            _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try
        FsThemeFix()
    End Sub

    Private Sub lnkPaymentDetails_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPaymentDetails.LinkClicked
        Try
            If curInvoice IsNot Nothing AndAlso curInvoice.Payments IsNot Nothing AndAlso curInvoice.Payments.Count > 0 Then
                Dim activePayment As APClasses.Payment = Nothing

                ' Find the most recent active (non-voided) payment
                For Each pmt As APClasses.Payment In curInvoice.Payments
                    If Not pmt.Voided Then
                        If activePayment Is Nothing OrElse pmt.PaymentDate > activePayment.PaymentDate Then
                            activePayment = pmt
                        End If
                    End If
                Next

                If activePayment IsNot Nothing Then
                    ' Open the AP Automation Payment Details dialog
                    Dim frm As New AP.frmAPAutomationPaymentDetails(activePayment.PaymentID, activePayment.PaymentType1)
                    ' The dialog loads the payment in its constructor and is shown only if that
                    ' load succeeded; otherwise nothing appears.
                    If frm.PaymentLoaded Then
                        frm.ShowDialog()
                    End If
                Else
                    MessageBox.Show("No active payment found for this invoice.",
                                AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("No payments found for this invoice.",
                            AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod()).Error(ex, "Error opening payment details")
            MessageBox.Show("Error opening payment details: " & ex.Message,
                        AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region "Company Search Combobox"
    Private Sub cb_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyDown
        ' Down arrow opens the closed list, and the key is not processed further.
        If e.KeyValue = Keys.Down And Not cb.DroppedDown Then
            cb.DroppedDown = True
            e.Handled = True
        End If
        FsThemeFix()
    End Sub

    ''' <summary>
    ''' Type-ahead: theString accumulates keystrokes and selects the first item containing it
    ''' anywhere, ignoring case, not just as a prefix. With items "Acme Co" and "Best Acme", typing
    ''' "me" selects "Acme Co" and highlights characters 1-2. Handled matches keep the combobox from
    ''' inserting the character itself.
    ''' </summary>
    Private Sub cb_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cb.KeyPress
        Dim Match As Boolean = False
        Dim i As Integer

        ' Starting a new search seeds the buffer from the highlighted text, or failing that the
        ' whole text, so typing continues what is shown.
        If theString = "" Then
            If cb.SelectedText <> "" Then
                theString = cb.SelectedText
            ElseIf cb.Text <> "" Then
                theString = cb.Text
            End If
        End If

        ' Backspace shortens the buffer only when the whole text is not selected.
        If Asc(e.KeyChar) = 8 And cb.SelectedText <> cb.Text Then
            If theString.Length > 0 Then
                theString = theString.Substring(0, theString.Length - 1)
            End If
        Else
            theString &= e.KeyChar.ToString()

        End If

        If theString <> "" Then
            For i = 0 To cb.Items.Count - 1
                If cb.Items(i).ToString().ToLower().Contains(theString.ToLower()) Then
                    cb.SelectedIndex = i
                    cb.Text = cb.Items(i).ToString()
                    cb.Select(cb.Items(i).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                    Match = True
                    e.Handled = True
                    Exit For
                End If
            Next
            ' With no match, mMustMatch wipes both buffer and box. Otherwise the buffer resyncs to
            ' the box text, and because the key was not handled, the combobox inserts the
            ' character normally.
            If Not Match Then
                cb.SelectedIndex = -1
                If mMustMatch Then
                    theString = ""
                    cb.Text = theString
                Else
                    theString = cb.Text
                End If
            End If
        Else
            ' An emptied buffer also clears leftover text when a match is required.
            If cb.Text <> "" And mMustMatch = True Then cb.Text = ""
        End If
        FsThemeFix()
    End Sub
    Private Sub cb_Leave(sender As Object, e As System.EventArgs) Handles cb.Leave
        ' Clearing here makes the next visit reseed the buffer from the box contents.
        theString = ""
    End Sub
#End Region
#Region "Adding Notes"
    ''' <summary>
    ''' Builds an internal-only miscellaneous note with the current user as author and opens it for
    ''' editing. On OK the returned note is linked to this invoice as an APInvoice reference and
    ''' added to curInvoice.Notes, and the new row's Tag holds it.
    ''' </summary>
    Private Sub bbiNewNote_Click(sender As Object, e As EventArgs) Handles bbiNewNote.ItemClick
        Dim Note As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
        Note.Type = AlmeVo.Enums.NoteTypes.Miscellaneous
        Note.AuthorID = Globals.DT.GetUsr.RefID
        Note.Author = Globals.DT.GetUsr.FirstName & " " & Globals.DT.GetUsr.LastName
        Note.NoteDate = Date.Now.ToShortDateString & " " & Now.ToShortTimeString
        Note.BoardMembersOK = False
        Note.InternalViewOnly = True
        Dim n As New Notes.frmNote(Note, True, AlmeVo.Enums.NoteTypes.Miscellaneous, mCurClientIsRental = 1)
        If (n.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim newRow As New ControlsLib.DJDataGridViewRow
            Note = n.Note
            Note.Type = AlmeVo.Enums.NoteTypes.Miscellaneous
            Note.RefID = curInvoice.InvoiceID
            Note.RefType = AlmeVo.Enums.ObjectTypes.APInvoice
            curInvoice.Notes.Add(Note)
            newRow.Tag = Note
            newRow.CreateCells(dgNotes, Note.NoteDate.ToShortDateString(), Note.NoteText, Note.Author, Note.Category)
        End If
        dgNotes.SetProperties()
        FsThemeFix()
    End Sub
    Private Sub bbiEditNote_Click(sender As Object, e As EventArgs) Handles bbiEditNote.ItemClick
        If dgNotes.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = dgNotes.SelectedRows.Item(0)
            Dim Note = CType(row.Tag, CommonClasses.Note)
            Dim n As New Notes.frmNote(Note, True, AlmeVo.Enums.NoteTypes.Miscellaneous, mCurClientIsRental = 1)
            If (n.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Note = n.Note
                ' Only the text and category cells are refreshed; the date and author shown in the
                ' row are left as they were.
                dgNotes.SetCellValue(row, colNote.Index, Note.NoteText)
                dgNotes.SetCellValue(row, colCategory.Index, Note.Category)
            End If
        End If
        FsThemeFix()
    End Sub
    Private Sub bbiDeleteNow_Click(sender As Object, e As EventArgs) Handles bbiDelete.ItemClick
        If dgNotes.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = dgNotes.SelectedRows.Item(0)
            Dim Note = CType(row.Tag, CommonClasses.Note)
            If Global.Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Are you sure you want to delete this note?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The note is flagged Deleted but stays in its collection, and only its grid row
                ' is removed.
                Note.State = AlmeVo.Enums.ObjectStates.Deleted
                dgNotes.Rows.Remove(row)
                dgNotes.ClearSelection()
            End If
        End If
        FsThemeFix()
    End Sub
    Private Sub bbiViewNote_Click(sender As Object, e As EventArgs) Handles bbiViewNote.ItemClick
        If dgNotes.SelectedRows.Count > 0 Then
            Dim Note = CType(dgNotes.SelectedRows.Item(0).Tag, CommonClasses.Note)
            ' Passing False opens the note without editing.
            Dim n As New Notes.frmNote(Note, False, AlmeVo.Enums.NoteTypes.Miscellaneous, mCurClientIsRental = 1)
            n.ShowDialog()
        End If
        FsThemeFix()
    End Sub
    Private Sub dgNotes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        ' Double-click reuses the edit handler, so it acts on the selected row, not necessarily
        ' the clicked cell's row.
        bbiEditNote_Click(sender, System.EventArgs.Empty)
    End Sub

#End Region


End Class
