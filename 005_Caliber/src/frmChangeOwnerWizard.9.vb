' Builds the owner-change wizard's review summary, fetches a suggested new account number, and
' moves the user between the Contacts, Accounting, Compliance, Maintenance and Review panels.
' ChangePanels uses curPanel as shared state: it hides every panel, then shows the one that
' follows the current panel in the chosen direction. Whenever the Review panel is reached, it
' calls CreateReview. CreateReview reads mARTAcctTransactions, the new-contacts, violation and
' maintenance grids, the option check boxes and the old account's stored balance to build one text
' summary. The compliance and maintenance handlers open the detail form for a selected old item
' and then reload their lists.
Imports Caliber.Base
Imports AlmeVo

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Properties, Members"

#End Region

#Region "Other Forms and Subs"

    'New changes for 4.0
    Private Sub CreateReview()
        ' Holds the TransferTransaction entries from every account transaction. For each
        ' transaction, the old entries are added before the new ones, and this is the order the
        ' accounting lines appear in.
        Dim tmpArrayList As New ArrayList
        Dim tmpDailyReview As String = ""
        Dim tmpBlankSpace As String = ""
        Dim bullet As String = " • "
        Dim tmpCurrentBalance As Decimal
        Dim oAcctTransaction As TAcctTransactions

        ' Entries that are not TransferTransaction instances are skipped, so they never appear in
        ' the review or affect the computed balance.
        For Each oAcctTransaction In mARTAcctTransactions
            For i As Integer = 0 To oAcctTransaction.OldTAcctTransactions.Count - 1
                If TypeOf oAcctTransaction.OldTAcctTransactions(i) Is TransferTransaction Then
                    tmpArrayList.Add(oAcctTransaction.OldTAcctTransactions(i))
                End If
            Next
            For i As Integer = 0 To oAcctTransaction.NewTAcctTransactions.Count - 1
                If TypeOf oAcctTransaction.NewTAcctTransactions(i) Is TransferTransaction Then
                    tmpArrayList.Add(oAcctTransaction.NewTAcctTransactions(i))
                End If
            Next
        Next

        ' The header joins today's short date with the current short time, so rebuilding the
        ' review refreshes the timestamp.
        tmpDailyReview = "GENERAL INFORMATION - " & Date.Today.ToShortDateString & " " & Date.Now.ToShortTimeString & vbNewLine
        ' The source line is written only when srcAlert is set.
        If Not srcAlert Is Nothing Then
            tmpDailyReview = tmpDailyReview & bullet & "Source:  REDS" & vbNewLine
        End If
        tmpDailyReview = tmpDailyReview & bullet & "Date of Escrow:  " & dpDateOfEscrow.Value.ToShortDateString & vbNewLine
        tmpDailyReview = tmpDailyReview & bullet & "New Account #:  " & txtNewAccountNumber.Text & vbNewLine
        tmpDailyReview = tmpDailyReview & bullet & "Old Account #:  " & oldUnitAccount.AccountNumber & vbNewLine
        tmpDailyReview = tmpDailyReview & bullet & "Name(s) on Deed:  " & txtOfficialDeedNames.Text & vbNewLine
        tmpDailyReview = tmpDailyReview & bullet & "Security Code:  " & txtSecurityCode.Text & vbNewLine
        tmpDailyReview = tmpDailyReview & bullet & "Set End Date to " & dpDateOfEscrow.Value.ToShortDateString & " for all old contacts" & vbNewLine
        tmpDailyReview = tmpDailyReview & bullet & "Set Start Date to " & dpDateOfEscrow.Value.ToShortDateString & " for all new contacts" & vbNewLine

        'Unit Changes
        If Globals.gCore.CurrentUnit.Vacant Then
            tmpDailyReview = tmpDailyReview & bullet & "Unit is no longer Vacant/Builder-Owned" & vbNewLine
        End If
        ' IIf inserts "not" only when the rental box is unchecked.
        tmpDailyReview = tmpDailyReview & bullet & "Unit is " & IIf(chkIsRental.Checked, "", "not") & " a rental unit" & vbNewLine

        'Alignment
        For i As Integer = 0 To (bullet & "Add Contact:  ").Length - 1
            tmpBlankSpace = tmpBlankSpace & " "
        Next

        'Owner/Occupant Changes
        If dgNewContacts.Rows.Count > 0 Then tmpDailyReview = tmpDailyReview & vbNewLine & "OWNER/OCCUPANT INFO" & vbNewLine
        ' Each row's Tag is expected to hold a UnitAccountContact. The cast is implicit, so a
        ' different Tag type fails at run time.
        For Each dgRow As DataGridViewRow In dgNewContacts.Rows
            Dim tmpUnitAccountContact As Common_Objects.UnitAccountContact = dgRow.Tag
            tmpDailyReview = tmpDailyReview & bullet & "Add Contact:  " & tmpUnitAccountContact.Contact.DisplayName
            tmpDailyReview = tmpDailyReview & IIf(tmpUnitAccountContact.IsPrimary, " (primary owner)", "")
            tmpDailyReview = tmpDailyReview & vbNewLine

            ' Address lines are written only when they are non-empty, and each is indented by
            ' tmpBlankSpace.
            tmpDailyReview = tmpDailyReview & IIf(tmpUnitAccountContact.Contact.Address1 <> "", tmpBlankSpace & tmpUnitAccountContact.Contact.Address1 & vbNewLine, "")
            tmpDailyReview = tmpDailyReview & IIf(tmpUnitAccountContact.Contact.Address2 <> "", tmpBlankSpace & tmpUnitAccountContact.Contact.Address2 & vbNewLine, "")

            Dim tmpString As String = ""
            ' The city/state/zip line is written when any of the three has a value. For example,
            ' with only ZIP 12345 the text becomes ",   12345", because the comma and the two
            ' spaces are always concatenated.
            If tmpUnitAccountContact.Contact.City <> "" Or tmpUnitAccountContact.Contact.State <> "" Or tmpUnitAccountContact.Contact.ZipCode <> "" Then
                tmpString = tmpUnitAccountContact.Contact.City & ", " & tmpUnitAccountContact.Contact.State & "  " & tmpUnitAccountContact.Contact.ZipCode
                tmpDailyReview = tmpDailyReview & IIf(tmpString <> "", tmpBlankSpace & tmpString & vbNewLine, "")
            End If
        Next

        'Deactivate ACH Changes
        tmpDailyReview = tmpDailyReview & bullet & "Deactivate ACH Definitions:  " & IIf(chkDeactivateACH.Checked, "YES", "NO")

        'Coupon Changes
        If chkQueueCoupons.Checked Then
            tmpDailyReview = tmpDailyReview & vbNewLine & bullet & "Create Coupons for New Owner Account for any open Billing Records."
        End If

        'Calculate current balance
        tmpCurrentBalance = 0
        Dim tmpObject As Object = Nothing
        Dim tmpError As String = ""

        ' The old account's ID is passed as @UnitAccountID. The scalar result is converted with
        ' xNullFunctions.decNull.
        Dim params_in() As System.Data.OleDb.OleDbParameter = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, oldUnitAccount.ID, "@UnitAccountID")}
        If Not Globals.DT.ExecuteSPScalarObject("[GetCurrentUnitAccountBalance]", params_in,
                        tmpObject, tmpError) Then
            MsgBox("Error retrieving account balance.", MsgBoxStyle.Information, gBrandName)
        Else
            tmpCurrentBalance = xNullFunctions.decNull(tmpObject)
        End If

        'Accounting Changes
        tmpDailyReview = tmpDailyReview & vbNewLine & "ACCOUNTING TRANSACTIONS" & vbNewLine
        ' Each transfer type changes the running balance differently. Prorated and Reversal add
        ' the amount when the posting code is Payment and subtract it otherwise. Refund always
        ' adds. NewTransactionOld adds but writes no text. NewTransactionNew writes text using the
        ' absolute amount and leaves the balance unchanged. For example, a start of 100 with a
        ' prorated charge of 30 gives 70, and a later refund of 10 gives 80.
        For Each tmpTransferTransaction As TransferTransaction In tmpArrayList
            Dim line As String = ""
            Select Case tmpTransferTransaction.Type
                Case TransferTransaction.TransferTypes.Prorated
                    line = "Transfer " & FormatCurrency(tmpTransferTransaction.Amount, , , , , "$") & IIf(tmpTransferTransaction.ARTransaction.PostingCode.Type = Enums.PostingCodeTypes.Payment, " payment (", " charge (") & tmpTransferTransaction.ARTransaction.Description & ") to new owner account"
                    If tmpTransferTransaction.ARTransaction.PostingCode.Type = Enums.PostingCodeTypes.Payment Then tmpCurrentBalance += tmpTransferTransaction.Amount Else tmpCurrentBalance -= tmpTransferTransaction.Amount
                Case TransferTransaction.TransferTypes.Reversal
                    line = "Reverse " & FormatCurrency(tmpTransferTransaction.Amount, , , , , "$") & IIf(tmpTransferTransaction.ARTransaction.PostingCode.Type = Enums.PostingCodeTypes.Payment, " payment (", " charge (") & tmpTransferTransaction.ARTransaction.Description & ") from old owner account"
                    If tmpTransferTransaction.ARTransaction.PostingCode.Type = Enums.PostingCodeTypes.Payment Then tmpCurrentBalance += tmpTransferTransaction.Amount Else tmpCurrentBalance -= tmpTransferTransaction.Amount
                Case TransferTransaction.TransferTypes.Refund
                    line = "Refund " & FormatCurrency(tmpTransferTransaction.Amount, , , , , "$") & " to old owner account"
                    tmpCurrentBalance += tmpTransferTransaction.Amount
                Case TransferTransaction.TransferTypes.NewTransactionOld
                    tmpCurrentBalance += tmpTransferTransaction.Amount
                Case TransferTransaction.TransferTypes.NewTransactionNew
                    line = "(new acct) " & FormatCurrency(Math.Abs(tmpTransferTransaction.Amount), , , , , "$") & IIf(tmpTransferTransaction.ARTransaction.PostingCode.Type = Enums.PostingCodeTypes.Payment, " payment:  ", " charge:  ") & tmpTransferTransaction.ARTransaction.Description
            End Select

            ' A bullet and newline are appended for every transfer. For NewTransactionOld, or any
            ' type not matched above, the line text is empty.
            tmpDailyReview = tmpDailyReview & bullet & line & vbNewLine
        Next
        ' The resulting figure is labelled as the old account's ending balance.
        tmpDailyReview = tmpDailyReview & bullet & "Ending Balance (old acct):  " & FormatCurrency(tmpCurrentBalance, , , , , "$") & vbNewLine

        'Compliance Changes
        If dgNewViolations.Rows.Count > 0 Then tmpDailyReview = tmpDailyReview & vbNewLine & "COMPLIANCE ISSUES" & vbNewLine
        For Each dgRow As DataGridViewRow In dgNewViolations.Rows
            Dim lv As Common_Objects.Violation = dgRow.Tag
            ' The violation text comes from the third cell of the row.
            tmpDailyReview = tmpDailyReview & bullet & "Transfer violation (" & dgRow.Cells(2).Value & ") to new owner account" & vbNewLine
        Next

        'Maintenance Changes
        If dgNewMaintenance.Rows.Count > 0 Then tmpDailyReview = tmpDailyReview & vbNewLine & "MAINTENANCE PROBLEMS" & vbNewLine
        For Each dgRow As DataGridViewRow In dgNewMaintenance.Rows
            Dim tmpProblem As Common_Objects.MaintenanceProblem = dgRow.Tag
            ' The problem text comes from the second cell of the row.
            tmpDailyReview = tmpDailyReview & bullet & "Transfer maintenance problem (" & dgRow.Cells(1).Value & ") to new owner account" & vbNewLine
        Next

        ' The same text is shown in the review box and stored in ReviewText.
        txtReview.Text = tmpDailyReview
        Me.ReviewText = tmpDailyReview
    End Sub

    ''' <summary>
    ''' Runs the GenerateNewAccountNumber procedure with the old account's unit ID and account
    ''' number. A reply of "number|flag" gives the number, and bNull of the flag decides whether the
    ''' text box is read-only. A reply without a pipe gives the whole text as the number, and the
    ''' box stays editable. With more than one pipe, the unsplit reply is returned and the box stays
    ''' editable.
    ''' </summary>
    Private Function GenerateNewAccountNumber() As String
        'Set up variables
        Dim tmpUnitAccountNumber As String = ""
        Dim tmpReadOnly As String = ""
        Dim tmpSQL As String = ""

        'Get new unit account number
        tmpSQL = "EXEC GenerateNewAccountNumber " & xNullFunctions.iNull(oldUnitAccount.UnitID, 1) & ", " & xNullFunctions.sNull(oldUnitAccount.AccountNumber, 1)
        ' The SQL is built by concatenating the two values, which pass through iNull and sNull
        ' first. The result lands in tmpUnitAccountNumber with "" as the fallback.
        DT.SelectScalarString(tmpSQL, tmpUnitAccountNumber, "")
        ' Split always returns at least one element, so an empty reply takes the single-element
        ' branch and returns "".
        Dim accts() As String = tmpUnitAccountNumber.Split("|")
        If accts.Length = 2 Then
            tmpUnitAccountNumber = accts(0)
            txtNewAccountNumber.ReadOnly = xNullFunctions.bNull(accts(1))
        ElseIf accts.Length = 1 Then
            tmpUnitAccountNumber = accts(0)
            txtNewAccountNumber.ReadOnly = False
        Else
            txtNewAccountNumber.ReadOnly = False
        End If

        'Set Return Value
        Return tmpUnitAccountNumber

    End Function

#End Region

#Region "Panel Navigation"

    ''' <summary>
    ''' Returns True when there are no new contacts, when any contact is marked primary, or when the
    ''' user answers No to the prompt. Returns False only when the user chooses Yes to go back and
    ''' pick a primary owner.
    ''' </summary>
    Private Function IsPrimarySet() As Boolean
        Dim tmpIsPrimarySet As Boolean = False
        If dgNewContacts.Rows.Count > 0 Then
            For Each dgRow As DataGridViewRow In dgNewContacts.Rows
                Dim tmpUnitAccountContact As Common_Objects.UnitAccountContact = dgRow.Tag
                If tmpUnitAccountContact.IsPrimary Then
                    tmpIsPrimarySet = True
                    Exit For
                End If
            Next
            If Not tmpIsPrimarySet Then
                If MsgBox("You must designate one of the new owners/occupants as Primary Owner before you can finish this wizard." & vbNewLine & vbNewLine & "Do you want to do this now?", _
                     MsgBoxStyle.YesNo + MsgBoxStyle.Question, "No Primary Owner") = vbYes Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Every link label is first reset to dark blue regular text. Every panel is then hidden and
    ''' undocked, Back and Next are enabled, and Finish is disabled. The Select then docks and
    ''' highlights one panel based on curPanel and dir, where 1 means forward and 0 means back.
    ''' </summary>
    Private Sub ChangePanels(ByVal dir As Integer)
        llOwnersOccupants.LinkColor = System.Drawing.Color.DarkBlue
        llOwnersOccupants.Font = New System.Drawing.Font(llOwnersOccupants.Font, FontStyle.Regular)
        llAccounting.LinkColor = System.Drawing.Color.DarkBlue
        llAccounting.Font = New System.Drawing.Font(llAccounting.Font, FontStyle.Regular)
        llCompliance.LinkColor = System.Drawing.Color.DarkBlue
        llCompliance.Font = New System.Drawing.Font(llCompliance.Font, FontStyle.Regular)
        llMaintenance.LinkColor = System.Drawing.Color.DarkBlue
        llMaintenance.Font = New System.Drawing.Font(llMaintenance.Font, FontStyle.Regular)
        llReview.LinkColor = System.Drawing.Color.DarkBlue
        llReview.Font = New System.Drawing.Font(llReview.Font, FontStyle.Regular)

        pnlContacts.Visible = False : pnlContacts.Dock = DockStyle.None
        pnlAccounting.Visible = False : pnlAccounting.Dock = DockStyle.None
        pnlCompliance.Visible = False : pnlCompliance.Dock = DockStyle.None
        pnlMaintenance.Visible = False : pnlMaintenance.Dock = DockStyle.None
        pnlReview.Visible = False : pnlReview.Dock = DockStyle.None
        btnBack.Enabled = True
        btnNext.Enabled = True
        btnFinish.Enabled = False

        ' When curPanel is Nothing, nothing is shown and only the reset above applies.
        If Not curPanel Is Nothing Then
            Select Case curPanel.Name

                Case pnlContacts.Name
                    If dir = 1 Then
                        btnBack.Enabled = True
                        curPanel = pnlAccounting
                        pnlAccounting.Dock = DockStyle.Fill
                        pnlAccounting.Visible = True
                        llAccounting.LinkColor = System.Drawing.Color.Blue
                        llAccounting.Font = New System.Drawing.Font(llAccounting.Font, FontStyle.Bold)
                    End If
                Case pnlAccounting.Name
                    If dir = 1 Then
                        curPanel = pnlCompliance
                        pnlCompliance.Dock = DockStyle.Fill
                        pnlCompliance.Visible = True
                        llCompliance.LinkColor = System.Drawing.Color.Blue
                        llCompliance.Font = New System.Drawing.Font(llCompliance.Font, FontStyle.Bold)
                    Else
                        ' Back is disabled only when returning to the first (Contacts) panel.
                        btnBack.Enabled = False
                        curPanel = pnlContacts
                        pnlContacts.Dock = DockStyle.Fill
                        pnlContacts.Visible = True
                        llOwnersOccupants.LinkColor = System.Drawing.Color.Blue
                        llOwnersOccupants.Font = New System.Drawing.Font(llOwnersOccupants.Font, FontStyle.Bold)
                    End If

                    'Set Coupon Dates
                    If chkQueueCoupons.Checked Then
                        Me.SetInitialCouponDates()
                    End If
                Case pnlCompliance.Name
                    If dir = 1 Then
                        curPanel = pnlMaintenance
                        pnlMaintenance.Dock = DockStyle.Fill
                        pnlMaintenance.Visible = True
                        llMaintenance.LinkColor = System.Drawing.Color.Blue
                        llMaintenance.Font = New System.Drawing.Font(llMaintenance.Font, FontStyle.Bold)
                    Else
                        curPanel = pnlAccounting
                        pnlAccounting.Dock = DockStyle.Fill
                        pnlAccounting.Visible = True
                        llAccounting.LinkColor = System.Drawing.Color.Blue
                        llAccounting.Font = New System.Drawing.Font(llAccounting.Font, FontStyle.Bold)
                    End If
                Case pnlMaintenance.Name
                    If dir = 1 Then
                        ' On the Review panel, Next is disabled and Finish is enabled. Leaving
                        ' Review restores Next and disables Finish.
                        btnNext.Enabled = False
                        btnFinish.Enabled = True
                        curPanel = pnlReview
                        pnlReview.Dock = DockStyle.Fill
                        pnlReview.Visible = True
                        llReview.LinkColor = System.Drawing.Color.Blue
                        llReview.Font = New System.Drawing.Font(llReview.Font, FontStyle.Bold)
                    Else
                        curPanel = pnlCompliance
                        pnlCompliance.Dock = DockStyle.Fill
                        pnlCompliance.Visible = True
                        llCompliance.LinkColor = System.Drawing.Color.Blue
                        llCompliance.Font = New System.Drawing.Font(llCompliance.Font, FontStyle.Bold)
                    End If
                Case pnlReview.Name
                    If dir = 0 Then
                        btnNext.Enabled = True
                        btnFinish.Enabled = False
                        curPanel = pnlMaintenance
                        pnlMaintenance.Dock = DockStyle.Fill
                        pnlMaintenance.Visible = True
                        llMaintenance.LinkColor = System.Drawing.Color.Blue
                        llMaintenance.Font = New System.Drawing.Font(llMaintenance.Font, FontStyle.Bold)
                    End If
            End Select
        End If

        ' The View button is shown only while the Accounting panel is current.
        btnView.Visible = (curPanel Is pnlAccounting)

        ' The review is rebuilt every time the Review panel is entered, so it reflects edits made
        ' on earlier panels.
        If curPanel Is pnlReview Then CreateReview()
    End Sub

#End Region

#Region "Compliance Events"

    ''' <summary>
    ''' Handles both the menu item and a double-click on the old-violations grid. The wait cursor is
    ''' shown and DoEvents lets it repaint before the database work starts.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewToolStripMenuItem.Click, dgOldViolations.DoubleClick
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim tmpSQL As String = ""
        If dgOldViolations.SelectedRows.Count > 0 Then
            Dim lv As Common_Objects.Violation = dgOldViolations.SelectedRows(0).Tag

            ' When ClientID is 0, the violation is reloaded by its ViolationID through
            ' LoadViolation, and only the first row of table OV is used. On failure, the cursor is
            ' restored before the error message is shown and the handler exits.
            If lv.ClientID = 0 Then
                tmpSQL = "EXEC LoadViolation " & xNullFunctions.iNull(lv.ViolationID, 1)
                Dim ds As New DataSet
                Dim tmpError As String = ""

                If Not Globals.DT.SelectFill(tmpSQL, "OV", ds, tmpError) Then
                    Cursor = Cursors.Default
                    Application.DoEvents()

                    MsgBox(tmpError, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                For Each dr As DataRow In ds.Tables("OV").Rows
                    lv.LoadViolationFromDataRow(dr)
                    Exit For
                Next
            End If

            ' The form is built from the selected row's Tag, which is the same object refreshed
            ' above. It is shown modelessly and held in the fV field, so the wizard stays usable
            ' while it is open.
            fV = New frmViolation(dgOldViolations.SelectedRows(0).Tag)

            fV.Client = gCore.CurrentClient
            fV.Group = gCore.CurrentGroup
            fV.Unit = mExistingUnit
            fV.UnitAccountID = oldUnitAccount.ID
            fV.Show()
        End If

        Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Recomputes the unit's color bitmask with 0 and calls LoadCompliance. The ArrayList argument
    ''' is not read.
    ''' </summary>
    Private Sub ViolationSaved(ar As ArrayList)
        mExistingUnit.UpdateColorBitmask(0)
        LoadCompliance()
    End Sub

#End Region

#Region "Maintenance Events"

    ''' <summary>
    ''' The problem form is modal. It is disposed after it closes, and LoadMaintenance runs whether
    ''' or not anything changed.
    ''' </summary>
    Private Sub ViewToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewToolStripMenuItem1.Click, dgOldMaintenance.DoubleClick
        If dgOldMaintenance.SelectedRows.Count > 0 Then
            Dim fP As New frmProblem(dgOldMaintenance.SelectedRows(0).Tag)
            fP.Client = gCore.CurrentClient
            fP.Group = gCore.CurrentGroup
            fP.Unit = mExistingUnit
            fP.ShowDialog()
            fP.Dispose()
            LoadMaintenance()
        End If
    End Sub

#End Region

End Class
