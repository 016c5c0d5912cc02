' Saves a single-line vendor credit memo from the form's controls, posting it to or reversing it
' from the general ledger when needed, and adds type-ahead search to cb and a switch between GL
' account lists. btnSave_Click calls SaveVendorCredit, which runs IsValidated first and only then
' copies the client, payee, first grid row, reference and dates onto mCurVendorCredit before
' saving it. Whether a GL posting or a reversal happens depends on three things: the memo's
' existing PostedToGL flag, the Post to GL checkbox and the accrual basis. cb_KeyPress builds its
' search text in theString, and cb_Leave clears it. Every method except the VendorCredit property
' wraps its body in the same MethodTimeLogger Enter/Fault/Log pattern with a Stopwatch, and
' rethrows any exception after logging it.
Imports System.Windows.Forms
Imports System.Reflection
Imports SharedObjects
Imports Common_Objects
Imports AP
Imports LoggingService

Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Setting DialogResult to OK closes the form when it was shown with ShowDialog, so the form
    ''' stays open after any failed save. A message box appears here only when an error message came
    ''' back through emsg.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Const methodName As String = NameOf(btnSave_Click)

        ' GetMethod finds this private handler by name and by its exact parameter types (Object,
        ' EventArgs), so the logger gets the matching MethodInfo. The same lookup is repeated in
        ' the Fault and Log calls.
        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim emsg As String = ""
            If Not Me.SaveVendorCredit(emsg) Then
                ' IsValidated shows its own message boxes and never sets the message, so a
                ' validation failure returns here with an empty string and no second box appears.
                If emsg <> "" Then
                    MsgBox(emsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            ' Throw with no argument rethrows the exception with its original stack trace, and the
            ' Finally block still logs the elapsed time.
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after three steps succeed in order: validation, any GL posting or
    ''' reversal, and Save. Each False path returns early, and erMsg holds whatever text the called
    ''' methods put there. The memo is created only when none was assigned through VendorCredit, so
    ''' the same code both edits an existing memo and creates a new one.
    ''' </summary>
    Private Function SaveVendorCredit(ByRef erMsg As String) As Boolean
        Const methodName As String = NameOf(SaveVendorCredit)

        ' MakeByRefType is needed because erMsg is ByRef; with a plain String type in the array,
        ' GetMethod would not match this signature.
        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), "AP.New Invoice Entry", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sql As String = ""
            If Me.IsValidated(erMsg) Then

                ' Only a memo not supplied through the VendorCredit property is built here, using
                ' the current user's RefID.
                If mCurVendorCredit Is Nothing Then mCurVendorCredit = New APClasses.VendorCreditMemo(
                    DT.ConnectionString,
                    DT.URL,
                    DT.ConnectionType,
                    SharedObjects.Globals.gUsr.RefID)

                With mCurVendorCredit
                    If Not cboClients.SelectedItem Is Nothing Then

                        ' DebitGLAccountID comes from the client's AP account. The reversal below
                        ' credits this same account.
                        .ClientID = CType(cboClients.SelectedItem, InvoiceClient).ClientID
                        .ClientName = CType(cboClients.SelectedItem, InvoiceClient).ClientName
                        .APBasis = CType(cboClients.SelectedItem, InvoiceClient).APBasis
                        .DebitGLAccountID = CType(cboClients.SelectedItem, InvoiceClient).APAccountID

                        Dim GlAcct As New DataSet
                        sql = "EXEC LoadChartOfAccountsShort " & AlmeVo.xNullFunctions.iNull(.ClientID, 1)

                        ' If the chart-of-accounts query fails, the error is shown here and the
                        ' save stops before any GL work or Save. erMsg still holds the text when
                        ' False is returned.
                        If Not DT.SelectFill(sql, "Accounts", GlAcct, erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Return False
                        End If
                    End If

                    ' Only the checked radio button's branch sets the payee. If none is checked,
                    ' PayeeType, PayeeID and PayeeName keep their earlier values.
                    If rdoVendor.Checked Then
                        .PayeeType = AlmeVo.Enums.ObjectTypes.Vendors
                        If Not Me.cboVendors.SelectedItem Is Nothing Then
                            .PayeeID = CType(Me.cboVendors.SelectedItem, Common_Objects.ListItem).Value
                        End If
                        If Not Me.cboVendors.SelectedItem Is Nothing Then
                            .PayeeName = CType(Me.cboVendors.SelectedItem, Common_Objects.ListItem).Text
                        End If
                    ElseIf rdoEmployee.Checked Then
                        .PayeeType = AlmeVo.Enums.ObjectTypes.Employee
                        If Not Me.cmbEmployee.SelectedItem Is Nothing Then
                            .PayeeID = CType(Me.cmbEmployee.SelectedItem, Common_Objects.ListItem).Value
                        End If
                        If Not Me.cmbEmployee.SelectedItem Is Nothing Then
                            .PayeeName = CType(Me.cmbEmployee.SelectedItem, Common_Objects.ListItem).Text
                        End If
                    ElseIf rdoOtherPayee.Checked Then
                        .PayeeType = AlmeVo.Enums.ObjectTypes.OtherPayee
                        If Not Me.cboOtherPayee.SelectedItem Is Nothing Then
                            .PayeeID = CType(Me.cboOtherPayee.SelectedItem, Common_Objects.ListItem).Value
                        End If
                        If Not Me.cboOtherPayee.SelectedItem Is Nothing Then
                            .PayeeName = CType(Me.cboOtherPayee.SelectedItem, Common_Objects.ListItem).Text
                        End If
                    End If
                    ' Only the first grid row is read; the memo holds one line, so its amount,
                    ' cost center, GL account and description all come from this row.
                    Dim r As DataGridViewRow = Me.dgMain.Rows(0)
                    .Amount = r.Cells(Me.colExtendedPrice.Index).Value
                    ' These assignments run after the combo-derived values above, so curBasis and
                    ' curClientID decide the APBasis and ClientID that are saved.
                    .APBasis = Me.curBasis
                    .ClientID = Me.curClientID

                    ' Maps the cost-center text shown in the cell back to its ID with a linear
                    ' search of arCostCenter. For example, if the cell shows "Admin" and the list
                    ' has an item with Text "Admin" and Value 12, CostCenterID becomes 12. With no
                    ' match it stays 0.
                    Dim catPos As Integer = 0
                    For Each i As ListItem In Me.arCostCenter
                        If i.Text = r.Cells(Me.colCostCenter.Index).Value Then
                            catPos = i.Value
                            Exit For
                        End If
                    Next
                    .CostCenterID = catPos

                    ' Uses the same text-to-ID search on arGLExpense and also keeps the matched
                    ' text in ExpenseGLAccount. With no match, CreditGLAccountID is 0 and
                    ' ExpenseGLAccount keeps its previous value.
                    Dim glPos As Integer = 0
                    For Each i As ListItem In Me.arGLExpense
                        If i.Text = r.Cells(Me.colExpenseGLAccount.Index).Value Then
                            glPos = i.Value
                            .ExpenseGLAccount = i.Text
                            Exit For
                        End If
                    Next
                    .CreditGLAccountID = glPos

                    .RefNumber = txtRefNumber.Text
                    .EntryDate = Me.dtpEntryDate.Value
                    .Description = r.Cells(Me.colDescription.Index).Value

                    ' Accrual basis only. If the box is checked and the memo is not yet posted,
                    ' the memo is posted. If the box is unchecked and the memo was posted, the
                    ' posting is reversed. Every other combination, including any cash-basis memo
                    ' or an unchanged posting state, goes straight to Save.
                    If (chkPostToGL.Checked And Not mCurVendorCredit.PostedToGL And curBasis = AlmeVo.Enums.AccountingBasis.Accrual) Then ' Newly Posting
                        .PostToGLDate = dtpPostingDate.Value
                        ' Drops the time part so the posting date is midnight of the chosen day;
                        ' for example, 3:45 PM on a date becomes 00:00:00 on that same date.
                        .PostToGLDate =
                            New Date(.PostToGLDate.Year, .PostToGLDate.Month, .PostToGLDate.Day, 0, 0, 0)

                        ' PostedToGL is set only after PostToGL succeeds, so a failed posting
                        ' leaves the memo marked unposted and unsaved.
                        If Not .PostToGL(erMsg) Then Return False
                        .PostedToGL = True
                    ElseIf (Not chkPostToGL.Checked And mCurVendorCredit.PostedToGL And curBasis = AlmeVo.Enums.AccountingBasis.Accrual) Then ' Unposting
                        Dim theEntries As New ArrayList
                        ' The reversal keeps the memo's own stored posting date rather than the
                        ' value in dtpPostingDate.
                        .PostToGLDate = Me.mCurVendorCredit.PostToGLDate

                        Dim newID As Integer = 0

                        ' A single token ID is fetched first. It is stamped as TransactionID on
                        ' both reversal entries, recorded as VoidGLTransactionID, and confirmed
                        ' after posting.
                        sql = "EXEC GetTransactionConfirmationToken"
                        If Not DT.SelectScalarInteger(sql, newID, erMsg) Then Return False

                        ' The two entries have equal amounts on opposite sides. The first debits
                        ' CreditGLAccountID, and the second credits DebitGLAccountID, so the pair
                        ' balances. For example, an Amount of 250 debits 250 to the expense
                        ' account and credits 250 to the client's AP account, and both
                        ' descriptions are wrapped in "REVERSAL - [...]".
                        Dim dr As CaliberData.GeneralLedgerEntry
                        dr = New CaliberData.GeneralLedgerEntry
                        dr.AccountID = .CreditGLAccountID
                        dr.Amount = .Amount
                        dr.ClientID = .ClientID
                        dr.CostCenterID = .CostCenterID
                        dr.Debit = True
                        dr.Description = "REVERSAL - [" & .Description & "]"
                        dr.PostingDate = .PostToGLDate
                        dr.Source = CaliberData.GeneralLedgerEntry.GLSources.Accounts_Payable
                        dr.TransactionID = newID
                        theEntries.Add(dr)

                        dr = New CaliberData.GeneralLedgerEntry
                        dr.AccountID = .DebitGLAccountID
                        dr.Amount = .Amount
                        dr.ClientID = .ClientID
                        dr.CostCenterID = .CostCenterID
                        dr.Debit = False
                        dr.Description = "REVERSAL - [" & .Description & "]"
                        dr.PostingDate = .PostToGLDate
                        dr.Source = CaliberData.GeneralLedgerEntry.GLSources.Accounts_Payable
                        dr.TransactionID = newID
                        theEntries.Add(dr)

                        .GLTransactionID = 0 ' so that it doesn't get re-deleted on the save...
                        ' The memo keeps a link to the transaction that reversed it.
                        .VoidGLTransactionID = newID

                        ' The entries are posted first and the token is confirmed afterward. If
                        ' either step fails, the method returns before PostedToGL is cleared and
                        ' before Save runs.
                        If Not DT.PostGLEntries(theEntries, erMsg) Then Return False

                        If Not DT.ValidateAndConfirmToken(newID, False, erMsg) Then Return False

                        .PostedToGL = False
                    End If

                    ' Save runs on every path that gets this far, including when no GL action was
                    ' taken. Its failure is shown here under the title "Save Error".
                    If Not .Save(erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, "Save Error")
                        Return False
                    End If
                End With
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
    ''' <summary>
    ''' Assigning a memo before the form is shown makes SaveVendorCredit update that object instead
    ''' of creating one. Reading the property after a successful save returns the object with the
    ''' form's values applied.
    ''' </summary>
    Public Property VendorCredit() As APClasses.VendorCreditMemo
        Get
            Return Me.mCurVendorCredit
        End Get
        Set(value As APClasses.VendorCreditMemo)
            Me.mCurVendorCredit = value
        End Set
    End Property
    ''' <summary>
    ''' Checks the rules in order and stops at the first failure: client first, then the payee for
    ''' the checked radio button, then the grid row's account, amount, description and cost center.
    ''' Each failure shows its own message box, moves focus where it can and returns False without
    ''' setting eMsg.
    ''' </summary>
    Private Function IsValidated(ByRef eMsg As String) As Boolean
        Const methodName As String = NameOf(IsValidated)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), "AP.New Invoice Entry", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.cboClients.SelectedItem Is Nothing Then
                MsgBox("You must first select a Client Name or Client Code.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                ' Focus goes to whichever client picker sits further left on screen: cboClients
                ' when pnlClient is left of pnlCode, otherwise cboCodes.
                If (pnlClient.Left < pnlCode.Left) Then
                    cboClients.Focus()
                Else
                    cboCodes.Focus()
                End If
                Return False
            ElseIf rdoEmployee.Checked Then
                If cmbEmployee.SelectedItem Is Nothing Then
                    MsgBox("You must first select an Employee.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                    cmbEmployee.Focus()
                    Return False
                End If
            ElseIf rdoOtherPayee.Checked Then
                If cboOtherPayee.SelectedItem Is Nothing Then
                    MsgBox("You must first select an Other Payee.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                    cboOtherPayee.Focus()
                    Return False
                End If
            ElseIf rdoVendor.Checked Then
                If cboVendors.SelectedItem Is Nothing Then
                    MsgBox("You must first select a Vendor.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                    cboVendors.Focus()
                    Return False
                End If
            End If

            Dim r As DataGridViewRow = Me.dgMain.Rows(0)
            If r.Cells(Me.colExpenseGLAccount.Index).Value Is Nothing Then
                MsgBox("You must first select an Expense GL Account.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                Return False
            ElseIf AlmeVo.xNullFunctions.decNull(r.Cells(Me.colExtendedPrice.Index).Value) <= 0 Then
                MsgBox("You must first enter a positive credit amount.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                Return False
            ElseIf AlmeVo.xNullFunctions.sNull(r.Cells(Me.colDescription.Index).Value) = "" Then
                MsgBox("You must first enter a line item description.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                Return False
                ''''''''''''''''''''''
                'force cost center logic
                ''''''''''''''''''''''
            ElseIf (SharedObjects.Globals.CCSettings.ForceCostCenters(CType(cboClients.SelectedItem, InvoiceClient).ClientID) AndAlso (r.Cells(colCostCenter.Index).Value Is Nothing)) Then
                MsgBox("The selected client requires cost centers for all transactions, please select a cost center before proceeding.", MsgBoxStyle.Information, "Validation Error")
                Return False
            End If
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' The posting date can be edited only while Post to GL is checked. SaveVendorCredit reads
    ''' dtpPostingDate only when it makes a new posting.
    ''' </summary>
    Private Sub chkPostToGL_CheckedChanged(sender As Object, e As EventArgs) Handles chkPostToGL.CheckedChanged
        Const methodName As String = NameOf(chkPostToGL_CheckedChanged)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Me.dtpPostingDate.Enabled = Me.chkPostToGL.Checked
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub pnlStatus_Paint(sender As Object, e As PaintEventArgs)
        Const methodName As String = NameOf(pnlStatus_Paint)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Sub cb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyDown
        Const methodName As String = NameOf(cb_KeyDown)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' When the Down arrow is pressed and the list is closed, the list is opened and the
            ' key is marked handled, so the first press does not also move the selection.
            If e.KeyValue = Keys.Down And cb.DroppedDown = False Then ' down arrow
                cb.DroppedDown = True
                e.Handled = True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead search: theString holds the search text across keystrokes, and each key either
    ''' trims or extends it before cb's items are searched. theString persists until cb_Leave clears
    ''' it, or until a failed match under mMustMatch resets it.
    ''' </summary>
    Private Sub cb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cb.KeyPress
        Const methodName As String = NameOf(cb_KeyPress)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyPressEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim i As Integer
            Dim selectFlag As Boolean = False

            ' Seeds the search from the selected text, or else from the whole text, so typing
            ' continues from what the control already shows.
            If theString = "" Then
                If cb.SelectedText <> "" Then
                    theString = cb.SelectedText
                ElseIf cb.Text <> "" Then
                    theString = cb.Text
                End If
            End If

            ' Backspace (character code 8) trims the last character of theString, but only when
            ' the selection is not the whole text.
            If Asc(e.KeyChar) = 8 And cb.SelectedText <> cb.Text Then ' backspace
                If theString.Length > 0 Then       ' back up one character
                    theString = theString.Substring(0, theString.Length - 1)
                End If
            Else  ' otherwise, just add the typed character
                theString += e.KeyChar.ToString
            End If

            If theString <> "" Then
                ' Picks the first item whose text contains the search text anywhere, ignoring
                ' case, not just at the start. For example, with "ply" typed, "Acme Supply" is
                ' selected if it comes first, and Select(8, 3) highlights the matched "ply".
                ' Setting Handled stops the control from inserting the typed character itself,
                ' since Text was already replaced.
                For i = 0 To cb.Items.Count - 1
                    If cb.Items(i).ToString.ToLower.Contains(theString.ToLower) Then
                        cb.SelectedIndex = i
                        cb.Text = cb.Items(i).ToString
                        cb.Select(cb.Items(i).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                        selectFlag = True
                        e.Handled = True
                        Exit For
                    End If
                Next

                ' With no match, the selection is cleared and Handled stays False, so the control
                ' processes the key normally. Under mMustMatch, both the text and the search are
                ' emptied. Otherwise, theString is resynced to the control's current text.
                If Not selectFlag Then
                    cb.SelectedIndex = -1
                    If mMustMatch Then
                        theString = ""
                        cb.Text = ""
                    Else
                        theString = cb.Text
                    End If
                End If
            Else
                ' When the search text is empty, for example after backspacing everything,
                ' mMustMatch also clears any text left in the control.
                If cb.Text <> "" And mMustMatch Then
                    cb.Text = ""
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyPressEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyPressEventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub cb_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb.Leave
        Const methodName As String = NameOf(cb_Leave)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Clearing the search here means the next keystroke after focus returns reseeds
            ' theString from the control's text.
            theString = ""
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Switches the grid's GL column between the full account list and the expense accounts, and
    ''' renames its header to match.
    ''' </summary>
    Private Sub chkAllAccountTypes_Click(sender As Object, e As EventArgs) Handles chkAllAccountTypes.Click
        Const methodName As String = NameOf(chkAllAccountTypes_Click)

        MethodTimeLogger.Enter(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If chkAllAccountTypes.Checked Then
                LoadAllGLAccounts()
                dgMain.Columns(Me.colExpenseGLAccount.Index).HeaderText = "GL Account"
            Else
                ReLoadExpenseGLAccounts()
                dgMain.Columns(Me.colExpenseGLAccount.Index).HeaderText = "Expense GL Account"
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmVendorCredit).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
