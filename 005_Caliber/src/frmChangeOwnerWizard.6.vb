' Part of a wizard that moves a unit account to a new owner. It queues billing coupons for the new
' account, builds the new account's contact list, steps between wizard panels, and moves
' transactions from the old account's grid to the new one. Contacts reach dgNewContacts either by
' being dragged out of dgOldContacts or through the contact dialog, and each grid row's Tag holds
' the UnitAccountContact that is later read back. Transfers take ARTransaction objects from
' dgOldTransactions row Tags, change their amounts in place, and add TransferTransaction entries
' to both dgNewTransactions and curTAcctTransactions.NewTAcctTransactions before ReCalcBalances
' runs.
Imports Common_Objects
Imports System.Windows.Forms
Imports System.IO.Path
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports BelteLin
Imports CommonClasses
Imports CommonObjects
Imports SharedObjects
Imports System.ComponentModel

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Declarations"

#End Region

    ''' <summary>
    ''' Builds QueuedCoupon records for newUnitAccountID and saves them, returning True on success.
    ''' On failure it returns False with erMsg carrying the reason, and any exception is caught and
    ''' reported through erMsg the same way. Coupons are limited to the dtpCouponStart to
    ''' dtpCouponEnd range and grouped so that each distinct amount and frequency pair is saved
    ''' once, with a start and an end date.
    ''' </summary>
    Private Function CreateQueuedCoupons(clntID As Integer, newUnitAccountID As Integer, ByRef erMsg As String) As Boolean

        Try

            Dim Query As String = ""
            Dim clntFYStartMonth As Integer

            'set the beginning billing month according to client's FY.
            Query = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & iNull(clntID)
            ' The client's fiscal year start month sets the billing-year window below; a failed
            ' lookup aborts with the error left in erMsg.
            If Not DT.SelectScalarInteger(Query, clntFYStartMonth, erMsg) Then Return False

            Dim beginBMnth As Integer
            ' If the current month is before the fiscal start month, the billing year began in the
            ' previous calendar year. For example, with FYStartMonth 7 and today in month 3 of
            ' year Y, the window runs from 1 July of Y-1 to 30 June of Y; in month 9 it would run
            ' from 1 July of Y to 30 June of Y+1.
            If Date.Today.Month < clntFYStartMonth Then
                beginBMnth = Date.Today.Year - 1
            Else
                beginBMnth = Date.Today.Year
            End If

            Dim BillingYearStartDate As Date = New Date(beginBMnth, clntFYStartMonth, 1)
            ' The end is the day before the same date one year later, which is the last day of the
            ' fiscal year's final month.
            Dim BillingYearEndDate As Date = BillingYearStartDate.AddYears(1).AddDays(-1)

            Dim newCoupon As New BelteLin.CouponPrinting
            Dim existCoupons As Date
            Dim newCoupons As Date
            Dim unitAcctCouponList As New ArrayList
            Dim tAcctID As Integer = 0

            'Get the correct trans account id. 
            Query = "EXEC GetDefaultTransAccountIDForClient " & iNull(clntID)
            ' Coupons are tied to the client's default transaction account, found by a stored
            ' procedure; this ID is passed to the coupon lookup and copied onto every queued
            ' coupon.
            If Not DT.SelectScalarInteger(Query, tAcctID, erMsg) Then Return False

            'Following paragraph sets the list of coupons that need to be generated.
            'Since we changed the frequency, we need to generate them all again.
            'first generate a list of those billing dates since the beginning of the fiscal year
            Dim beginGenerate As Date

            'Find the beginning date -- beginning of the current month.
            beginGenerate = New Date(Date.Today.Year, Date.Today.Month, 1)
            'If it is not the beginning month, then start at the beginning of NEXT month, otherwise will get included at the end.
            If beginGenerate < Date.Today Then
                ' Generation starts on the first of a month: if today is the 1st, the current
                ' month is kept, and any later day moves the start to the 1st of next month.
                beginGenerate = beginGenerate.AddMonths(1)
            End If
            ' A set coupon end date replaces the fiscal-year end, so the lookup can stop earlier
            ' or run past the fiscal year.
            If dtpCouponEnd.Value > Date.MinValue Then BillingYearEndDate = dtpCouponEnd.Value

            'Do NOT include NEXT YEAR Coupons
            'NOTE: only generating changed coupons stuff is done in wizard when changing owner.
            If Not newCoupon.GetCouponsObjectsOrig(newUnitAccountID, tAcctID, beginGenerate, BillingYearEndDate, existCoupons, newCoupons, unitAcctCouponList, False, erMsg) Then Return False

            'if no coupons can be generated, tell the user and abort
            If unitAcctCouponList.Count = 0 Then
                ' An empty list counts as a failure here rather than a successful no-op, so the
                ' caller gets False with this message.
                erMsg = "No applicable billing records could be found for which to generate coupons.  You will have to process them manually."
                Return False
            End If
            Dim selectedCouponList As New ArrayList
            ' Only coupons whose date falls inside the chosen range, with both ends inclusive, are
            ' converted. Each becomes a QueuedCoupon carrying the client, the new unit account and
            ' the default transaction account.
            For Each c As CouponObject In unitAcctCouponList
                If (c.CouponDate >= dtpCouponStart.Value) And (c.CouponDate <= dtpCouponEnd.Value) Then
                    Dim q As New QueuedCoupon
                    q.Amount = c.Amount
                    q.TAcctID = tAcctID
                    q.CouponDate = c.CouponDate
                    q.Frequency = c.Frequency
                    q.UnitAccountID = newUnitAccountID
                    q.ClientID = clntID
                    selectedCouponList.Add(q)
                End If
            Next

            ' Groups coupons by equal Amount and Frequency: the first coupon of a group becomes
            ' the group record, and later ones only widen its date range. For example, three 50.00
            ' monthly coupons in months 2, 3 and 4 plus one 75.00 coupon give two saved records,
            ' one spanning months 2 to 4 and one covering a single date.
            Dim groupedCoupons As New ArrayList
            If selectedCouponList.Count > 0 Then
                Dim Frequency As Integer = CType(selectedCouponList(0), QueuedCoupon).Frequency
                Dim Amount As Decimal = CType(selectedCouponList(0), QueuedCoupon).Amount
                For Each cpn As QueuedCoupon In selectedCouponList
                    Dim qCoupon As QueuedCoupon = cpn
                    ' Scans the existing groups, and when one matches, that group record receives
                    ' the date update instead of the current coupon.
                    For Each aCpn As QueuedCoupon In groupedCoupons
                        If (aCpn.Amount = cpn.Amount) And (aCpn.Frequency = cpn.Frequency) Then
                            qCoupon = aCpn
                        End If
                    Next

                    ' EndDate becomes the latest coupon date seen in the group.
                    If qCoupon.EndDate < cpn.CouponDate Then qCoupon.EndDate = cpn.CouponDate
                    ' StartDate becomes the earliest coupon date; a StartDate before 2001 is
                    ' treated as not yet set, so the group's first coupon fills it.
                    If qCoupon.StartDate > cpn.CouponDate Or qCoupon.StartDate < New Date(2001, 1, 1) Then qCoupon.StartDate = cpn.CouponDate
                    ' Contains compares the record itself, so a matched group is not added twice,
                    ' while an unmatched coupon is added as a new group.
                    If Not groupedCoupons.Contains(qCoupon) Then
                        groupedCoupons.Add(qCoupon)
                    End If
                Next
            End If

            'now store these coupons in the database
            For Each q As QueuedCoupon In groupedCoupons
                ' Saving stops at the first failure; records saved before it are not undone by
                ' this method.
                If Not q.Save(erMsg) Then Return False
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

#Region "Add Contacts Form"

    ''' <summary>
    ''' Unlike the other link handlers, going to contacts needs no IsPrimarySet check and calls
    ''' ChangePanels with 0.
    ''' </summary>
    Private Sub llOwnersOccupants_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llOwnersOccupants.LinkClicked

        If Not curPanel Is pnlContacts Then
            curPanel = pnlAccounting
            ChangePanels(0)
        End If

    End Sub

    ''' <summary>
    ''' Each of the following link handlers blocks leaving the contacts panel until IsPrimarySet
    ''' passes. Then, unless the target is already current, it sets curPanel to the panel that comes
    ''' before the target in this sequence (contacts, accounting, compliance, maintenance) and calls
    ''' ChangePanels(1).
    ''' </summary>
    Private Sub llAccounting_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAccounting.LinkClicked
        If curPanel Is pnlContacts Then
            If Not IsPrimarySet() Then Exit Sub
        End If
        If Not curPanel Is pnlAccounting Then
            curPanel = pnlContacts
            ChangePanels(1)
        End If
    End Sub

    Private Sub llCompliance_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llCompliance.LinkClicked
        If curPanel Is pnlContacts Then
            If Not IsPrimarySet() Then Exit Sub
        End If
        If Not curPanel Is pnlCompliance Then
            curPanel = pnlAccounting
            ChangePanels(1)
        End If
    End Sub

    Private Sub llMaintenance_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llMaintenance.LinkClicked
        If curPanel Is pnlContacts Then
            If Not IsPrimarySet() Then Exit Sub
        End If
        If Not curPanel Is pnlMaintenance Then
            curPanel = pnlCompliance
            ChangePanels(1)
        End If
    End Sub

    Private Sub llReview_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llReview.LinkClicked
        If curPanel Is pnlContacts Then
            If Not IsPrimarySet() Then Exit Sub
        End If
        If Not curPanel Is pnlReview Then
            curPanel = pnlMaintenance
            ChangePanels(1)
        End If
    End Sub

    ''' <summary>
    ''' A left-button press only arms a drag, which starts on the next mouse move; a press and
    ''' release without movement is cleared in CellMouseUp and starts no drag.
    ''' </summary>
    Private Sub dgOldContacts_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldContacts.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            mMouseIsDown = True
        End If
    End Sub

    Private Sub dgOldContacts_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldContacts.CellMouseMove
        If mMouseIsDown And dgOldContacts.SelectedRows.Count > 0 Then
            Dim curRow As DataGridViewRow = dgOldContacts.SelectedRows(0)
            ' The dragged data is the row's Tag, the UnitAccountContact that dgNewContacts'
            ' handlers look for by type name. The flag is cleared so that one press starts at most
            ' one drag.
            dgOldContacts.DoDragDrop(curRow.Tag, DragDropEffects.Copy)
            mMouseIsDown = False
        End If
    End Sub

    Private Sub dgOldContacts_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldContacts.CellMouseUp
        mMouseIsDown = False
    End Sub

    Private Sub dgNewContacts_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgNewContacts.CellDoubleClick
        EditNewContact()
    End Sub

    Private Sub dgNewContacts_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgNewContacts.DragDrop
        ' Only data offered in the UnitAccountContact format is accepted.
        If e.Data.GetFormats.Contains("Common_Objects.UnitAccountContact") Then
            Dim nuAC As UnitAccountContact
            nuAC = CType(e.Data.GetData("Common_Objects.UnitAccountContact"), UnitAccountContact)
            Dim nuCnt As Contact = Nothing
            Dim newNuAC As UnitAccountContact = Nothing

            If Not nuAC Is Nothing Then

                ' The copy, not the dragged object, is repointed at newUnitAccount and stored in
                ' the new row.
                newNuAC = nuAC.Copy
                newNuAC.UnitAccount = newUnitAccount
                nuCnt = newNuAC.Contact
                ' A contact already in the new grid, matched by ContactID, is ignored without a
                ' message.
                For Each curRow As DataGridViewRow In dgNewContacts.Rows
                    Dim curNuAC As UnitAccountContact
                    curNuAC = CType(curRow.Tag, UnitAccountContact)
                    If curNuAC.Contact.ContactID = nuCnt.ContactID Then Exit Sub
                Next

                Dim NewRow As New DataGridViewRow
                NewRow.Tag = newNuAC
                ' The columns are the name, then owner, primary and occupant markers, each holding
                ' the marker string when the flag is set and empty otherwise. IsPrimaryOccupant is
                ' kept on the Tag but is not shown.
                NewRow.CreateCells(dgNewContacts, _
                                         nuCnt.DisplayName, _
                                         IIf(newNuAC.IsOwner, "ü", ""), _
                                         IIf(newNuAC.IsPrimary, "ü", ""), _
                                         IIf(newNuAC.IsOccupant, "ü", ""))
                dgNewContacts.Rows.Add(NewRow)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the drop effect up front: None for other data or for a contact already listed, and Copy
    ''' otherwise, so the cursor shows a refusal before any drop.
    ''' </summary>
    Private Sub dgNewContacts_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgNewContacts.DragEnter
        If e.Data.GetFormats.Contains("Common_Objects.UnitAccountContact") Then
            Dim nuAc As UnitAccountContact
            nuAc = CType(e.Data.GetData("Common_Objects.UnitAccountContact"), UnitAccountContact)
            Dim nuCnt As Contact = Nothing
            If Not nuAc Is Nothing Then
                nuCnt = nuAc.Contact
                For Each curRow As DataGridViewRow In dgNewContacts.Rows
                    Dim curNuAC As UnitAccountContact
                    curNuAC = CType(curRow.Tag, UnitAccountContact)
                    If curNuAC.Contact.ContactID = nuCnt.ContactID Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                Next
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgNewContacts_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgNewContacts.DragOver
        ' Keeps a refusal decided in DragEnter for the rest of the drag, because an effect of None
        ' is never turned back into Copy here.
        If e.Data.GetFormats.Contains("Common_Objects.UnitAccountContact") And e.Effect <> DragDropEffects.None Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub AddNewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewToolStripMenuItem.Click
        'add a contact
        Dim cnts As New frmContact(oldUnitAccount.ClientID)
        Dim nCnt As Contact = Nothing
        ' The contact dialog receives newUnitAccount, which needs a Unit, so the existing unit is
        ' filled in when none is set.
        If newUnitAccount.Unit Is Nothing Then newUnitAccount.Unit = mExistingUnit
        cnts.LoadForm(nCnt, newUnitAccount, True)
        ' A new contact defaults to owner, primary owner, occupant and primary occupant; the user
        ' can clear any of these before confirming.
        cnts.uCnt.chkOwner.Checked = True
        cnts.uCnt.chkPrimaryOwner.Checked = True
        cnts.uCnt.chkOccupant.Checked = True
        cnts.uCnt.chkPrimaryOccupant.Checked = True
        ' On OK, the chosen contact and the four role flags are wrapped in a new
        ' UnitAccountContact kept in the row's Tag. Cancel adds nothing.
        If cnts.ShowDialog = DialogResult.OK Then
            nCnt = cnts.CurrentContact
            Dim nuCnt As New UnitAccountContact
            Dim nRow As New DataGridViewRow
            nuCnt.UnitAccount = newUnitAccount
            nuCnt.Contact = nCnt
            nuCnt.IsOwner = cnts.uCnt.chkOwner.Checked
            nuCnt.IsPrimary = cnts.uCnt.chkPrimaryOwner.Checked
            nuCnt.IsOccupant = cnts.uCnt.chkOccupant.Checked
            nuCnt.IsPrimaryOccupant = cnts.uCnt.chkPrimaryOccupant.Checked
            nRow.Tag = nuCnt
            nRow.CreateCells(dgNewContacts, _
                      nCnt.DisplayName, _
                      IIf(nuCnt.IsOwner, "ü", ""), _
                      IIf(nuCnt.IsPrimary, "ü", ""), _
                      IIf(nuCnt.IsOccupant, "ü", ""))
            dgNewContacts.Rows.Add(nRow)
        End If

    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        EditNewContact()
    End Sub

    ''' <summary>
    ''' Edits the selected row of the new grid in place: the UnitAccountContact in its Tag is
    ''' updated and the four visible cells are refreshed. With no selection, or on Cancel, nothing
    ''' changes.
    ''' </summary>
    Private Sub EditNewContact()
        If dgNewContacts.SelectedRows.Count > 0 Then
            Dim cnts As New frmContact(oldUnitAccount.ClientID)
            Dim curRow As DataGridViewRow = dgNewContacts.SelectedRows(0)
            Dim nuCnt As UnitAccountContact
            nuCnt = CType(curRow.Tag, UnitAccountContact)
            Dim nCnt As Contact = nuCnt.Contact
            cnts.LoadForm(nCnt, newUnitAccount, True)
            cnts.uCnt.chkOwner.Checked = nuCnt.IsOwner
            cnts.uCnt.chkPrimaryOwner.Checked = nuCnt.IsPrimary
            cnts.uCnt.chkOccupant.Checked = nuCnt.IsOccupant
            cnts.uCnt.chkPrimaryOccupant.Checked = nuCnt.IsPrimaryOccupant

            If cnts.ShowDialog = DialogResult.OK Then
                nCnt = cnts.CurrentContact
                nuCnt.Contact = nCnt
                nuCnt.IsOwner = cnts.uCnt.chkOwner.Checked
                nuCnt.IsPrimary = cnts.uCnt.chkPrimaryOwner.Checked
                nuCnt.IsOccupant = cnts.uCnt.chkOccupant.Checked
                nuCnt.IsPrimaryOccupant = cnts.uCnt.chkPrimaryOccupant.Checked
                curRow.Cells(0).Value = nCnt.DisplayName
                curRow.Cells(1).Value = IIf(nuCnt.IsOwner, "ü", "")
                curRow.Cells(2).Value = IIf(nuCnt.IsPrimary, "ü", "")
                curRow.Cells(3).Value = IIf(nuCnt.IsOccupant, "ü", "")
            End If
        End If
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        'remove the selected contact
        If dgNewContacts.SelectedRows.Count > 0 Then
            ' Only the grid row and the UnitAccountContact in its Tag are dropped.
            dgNewContacts.Rows.Remove(dgNewContacts.SelectedRows(0))
        End If
    End Sub

    ''' <summary>
    ''' Edit and Remove act on the first selected row, so both are disabled when no row is selected.
    ''' </summary>
    Private Sub cmnuOwnersOccupants_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuOwnersOccupants.Opening
        EditToolStripMenuItem.Enabled = (dgNewContacts.SelectedRows.Count > 0)
        RemoveToolStripMenuItem.Enabled = (dgNewContacts.SelectedRows.Count > 0)
    End Sub

#End Region

    Private Sub cboTransactionAccounts_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboTransactionAccounts.SelectedIndexChanged
        ' curTAcct must be set before LoadThisTransactionAccount runs. The selection is cleared
        ' afterwards, so no old transaction stays selected for the transfer or details menus.
        curTAcct = CType(cboTransactionAccounts.SelectedItem, TransactionAccount)
        LoadThisTransactionAccount()
        dgOldTransactions.ClearSelection()
    End Sub

    Private Sub ViewDetailsToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        If dgOldTransactions.SelectedRows.Count > 0 Then
            Dim fViewtran As New frmViewARTransactionRecord(True, fMain.Width, fMain.Location)
            fViewtran.Owner = Me
            Dim tranRecord As ARTransaction = Nothing
            ' Row Tags hold either an ARTransaction or a TransferTransaction, and for a transfer
            ' its underlying ARTransaction is shown. Any other Tag leaves tranRecord as Nothing
            ' for LoadForm.
            If TypeOf dgOldTransactions.SelectedRows(0).Tag Is ARTransaction Then
                tranRecord = CType(dgOldTransactions.SelectedRows(0).Tag, ARTransaction)
            ElseIf TypeOf dgOldTransactions.SelectedRows(0).Tag Is TransferTransaction Then
                tranRecord = CType(dgOldTransactions.SelectedRows(0).Tag, TransferTransaction).ARTransaction
            End If

            ' The dialog is shown only when LoadForm reports success.
            If fViewtran.LoadForm(tranRecord) Then
                fViewtran.ShowDialog()
            Else
                fViewtran = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves all or part of the selected old transaction to the new owner. It checks refunds, asks
    ''' for the amount, a reversal date and a posting date, reduces applied amounts on matching old
    ''' rows, adds a TransferTransaction to the new grid and list, and lowers the old transaction's
    ''' amount. Cancelling any of the dialogs exits before anything is changed.
    ''' </summary>
    Private Sub TransferToNewOwnerToolStripMenuItem2_Click(sender As Object, e As System.EventArgs) Handles TransferToNewOwnerToolStripMenuItem2.Click
        Dim sql As String = ""
        If dgOldTransactions.SelectedRows.Count > 0 Then
            Dim curTran As ARTransaction = TryCast(dgOldTransactions.SelectedRows(0).Tag, ARTransaction)
            ' Only rows holding an ARTransaction can be transferred; rows holding an earlier
            ' transfer are skipped.
            If curTran Is Nothing Then Exit Sub
            Dim erMsg As String = ""
            ' A negative amount is checked against refunds, and if the stored procedure lists this
            ' transaction among payments applied to a refund, the transfer is refused. If the
            ' lookup itself fails, the error is shown and the transfer continues.
            If curTran.Amount < 0 Then
                Dim args As New ArrayList
                args.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curTran.UnitAccountID, "@UnitAccountID"))
                Dim refunds As New DataSet
                If Not DT.ExecuteSPFill("[GetARTransactionPaymentIDSOnRefund]", CType(args.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "AppPayments", refunds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                ElseIf refunds.Tables("AppPayments").Select("ARTransactionID = " & iNull(curTran.ID)).Length > 0 Then
                    MsgBox("You cannot transfer this payment, it is applied to a refund.  In order to transfer this entry you must first void the refund invoice from AP and it will reverse the refund entry.  You can then transfer this payment.", vbInformation, gBrandName)
                    Exit Sub
                End If
            End If

            Dim transFer As New frmAcctTransferNewOwner
            ' The dialog works on the absolute amount, so a -150.00 payment is offered as 150.00.
            transFer.OriginalAmountLabel = "$" & Math.Abs(curTran.Amount)
            transFer.TransferAmount = Math.Abs(curTran.Amount)
            transFer.Description = curTran.Description

            If transFer.ShowDialog = DialogResult.OK Then

                'since the transfer dialog box returns the adjusted amount, we will TOTALLY PAY OFF the old transaction amount and create a new transaction to replace it.
                Dim tTran As New TransferTransaction
                tTran.ARTransaction = curTran
                tTran.Amount = decNull(transFer.TransferAmount)
                tTran.Type = TransferTransaction.TransferTypes.Prorated
                tTran.Description = transFer.Description
                tTran.Note = transFer.Note

                ' The reversal date defaults to the original posting date and is asked for again
                ' until it is on or after that day. The time part of the posting date is dropped,
                ' so any time on the same day passes.
                Dim reversalDate As New frmSelectDate("Select Reversal Date for Transaction")
                Dim isok As Boolean = True
                While isok
                    reversalDate.SelectedDate = curTran.PostingDate
                    If reversalDate.ShowDialog = DialogResult.OK Then
                        If reversalDate.SelectedDate < New Date(curTran.PostingDate.Year, curTran.PostingDate.Month, curTran.PostingDate.Day, 0, 0, 0) Then
                            MsgBox("Selected posting date must be equal to or later than the original post date.", MsgBoxStyle.Information, gBrandName)
                        Else
                            isok = False
                        End If
                    Else
                        Exit Sub
                    End If
                End While
                tTran.ReversalDate = reversalDate.SelectedDate

                Dim postDate As New frmSelectDate
                isok = True
                ' The new posting date must be on or after both the original posting day and the
                ' chosen reversal date.
                While isok
                    postDate.SelectedDate = curTran.PostingDate
                    If postDate.ShowDialog = DialogResult.OK Then
                        If postDate.SelectedDate < New Date(curTran.PostingDate.Year, curTran.PostingDate.Month, curTran.PostingDate.Day, 0, 0, 0) Then
                            MsgBox("Selected posting date must be equal to or later than the original post date.", MsgBoxStyle.Information, gBrandName)
                        ElseIf postDate.SelectedDate < tTran.ReversalDate Then
                            MsgBox("Selected posting date must be equal to or later than the reversal date of the original transaction.", MsgBoxStyle.Information, gBrandName)
                        Else
                            isok = False
                        End If
                    Else
                        Exit Sub
                    End If
                End While
                tTran.PostingDate = postDate.SelectedDate

                ' Negative transactions look up the charges they paid (reverse is True, and grid
                ' rows are matched on charge IDs); positive ones look up the payments applied to
                ' them (matched on payment IDs). A zero amount leaves sql empty.
                Dim reverse As Boolean = False
                If curTran.Amount < 0 Then
                    sql = "EXEC LoadAppliedPaymentsByPaymentTransaction " & iNull(curTran.ID)
                    reverse = True
                ElseIf curTran.Amount > 0 Then
                    sql = "EXEC LoadAppliedPaymentsByChargeTransactionID " & iNull(curTran.ID)
                End If

                Dim appliedPmnts As New DataSet
                If DT.SelectFill(sql, "AP", appliedPmnts, erMsg) Then
                    ' Spreads the transferred amount over the matching old rows in result order.
                    ' For example, transferring 100 against applications of 60 and 70: the first
                    ' row and curTran drop by 60, leaving 40, then the second drops by 40, and the
                    ' loops end at zero.
                    Dim amountToTransfer As Decimal = Math.Abs(tTran.Amount)
                    For Each p As DataRow In appliedPmnts.Tables("AP").Rows
                        Dim apd As New AppliedPaymentDetail(p)
                        For Each curRow As DataGridViewRow In dgOldTransactions.Rows
                            If TypeOf curRow.Tag Is ARTransaction Then
                                If CType(curRow.Tag, ARTransaction).ID = IIf(reverse, apd.ARChargeTransactionID, apd.ARPaymentTransactionID) Then
                                    Dim curPmnt As ARTransaction = CType(curRow.Tag, ARTransaction)
                                    ' A matching row with a negative applied amount is left
                                    ' unchanged, and the scan moves on to the next applied record.
                                    If curPmnt.AppliedAmount < 0 Then 'reversed credit memos will not be "paid off" when reversal of refunds are entered on them.  This is a business process and not necessary for software processing. 
                                        Exit For
                                    ElseIf amountToTransfer > apd.AppliedAmount Then
                                        amountToTransfer -= apd.AppliedAmount
                                        curPmnt.AppliedAmount -= apd.AppliedAmount
                                        curTran.AppliedAmount -= apd.AppliedAmount
                                    Else
                                        curPmnt.AppliedAmount -= amountToTransfer
                                        curTran.AppliedAmount -= amountToTransfer
                                        amountToTransfer = 0
                                    End If
                                    ' The row's open amount cell is refreshed after its applied
                                    ' amount is reduced.
                                    curRow.Cells(colOpenAmount.Index).Value = FormatCurrency(curPmnt.OpenAmount, , , , , "$")
                                End If
                            End If
                            If amountToTransfer = 0 Then Exit For
                        Next
                        If amountToTransfer = 0 Then Exit For
                    Next
                End If

                Dim nRow As New DataGridViewRow
                nRow.Tag = tTran
                ' For expense posting codes, the new grid shows the transfer amount negated.
                nRow.CreateCells(dgNewTransactions, _
                   tTran.PostingDate.ToShortDateString, _
                          tTran.ARTransaction.PostingCode, _
                          tTran.ARTransaction.Description, _
                          Functions.FormatCurrency(IIf(tTran.ARTransaction.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Expense, -tTran.Amount, tTran.Amount)))
                dgNewTransactions.Rows.Add(nRow)

                ' The old amount moves toward zero by the transferred amount: -150 with a 50
                ' transfer becomes -100, and 150 becomes 100.
                If reverse Then
                    curTran.Amount += tTran.Amount
                Else
                    curTran.Amount -= tTran.Amount
                End If

                dgOldTransactions.SelectedRows(0).Cells(colOldAmount.Index).Value = FormatCurrency(curTran.Amount, , , , , "$")
                ' The transfer joins the account's list of new transactions only after both grids
                ' are updated, and ReCalcBalances runs last.
                curTAcctTransactions.NewTAcctTransactions.Add(tTran)
                ReCalcBalances()
            End If
        End If
    End Sub

End Class
