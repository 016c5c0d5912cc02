' Lets a user undo chosen transfer transactions and copy violations and maintenance problems from
' the old owner's grids to the new owner's grids. btnView_Click gathers every TransferTransaction
' from the old and new lists of each TAcctTransactions in mARTAcctTransactions and shows them in a
' dialog. For each item the dialog reports as removed, it reverses that transfer's effect on the
' grids and lists according to its type, calling ReCalcBalances after old-grid changes. The
' violation and maintenance handlers share the mMouseIsDown flag to start drags from the old
' grids. Drops and context-menu commands add rows to the new grids, skip IDs already present and
' turn "Past Due" into "Open".
Imports Common_Objects
Imports Alerts
Imports Notes
Imports System.ComponentModel
Imports CaliberData

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Nothing is undone unless the dialog returns OK. Any other result leaves the grids,
    ''' arReversedRows and mARTAcctTransactions unchanged.
    ''' </summary>
    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click
        ' Filters by runtime type, so only TransferTransaction entries from both the old and the
        ' new list of each account reach the dialog.
        Dim arTransactions As New ArrayList
        For Each TAcctTrans As TAcctTransactions In mARTAcctTransactions
            For j As Integer = 0 To TAcctTrans.OldTAcctTransactions.Count - 1
                If TypeOf TAcctTrans.OldTAcctTransactions(j) Is TransferTransaction Then
                    arTransactions.Add(TAcctTrans.OldTAcctTransactions(j))
                End If
            Next
            For j As Integer = 0 To TAcctTrans.NewTAcctTransactions.Count - 1
                If TypeOf TAcctTrans.NewTAcctTransactions(j) Is TransferTransaction Then
                    arTransactions.Add(TAcctTrans.NewTAcctTransactions(j))
                End If
            Next
        Next
        Dim TransactionsForm As New frmViewTransferTransactions(arTransactions, mARTAcctArray)
        If TransactionsForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim tt As TransferTransaction
            ' Each removed transfer is undone by a different procedure chosen by its Type. A type
            ' not listed in the Select Case is ignored.
            For Each tt In TransactionsForm.RemovedItems
                With tt
                    Select Case .Type
                        ' Undoes a prorated transfer. It finds the new-grid row tagged with this
                        ' exact object (reference test, not ID), adds the transferred amount back
                        ' onto the source ARTransaction's old-grid row, and drops the transfer
                        ' from the account's new list.
                        Case TransferTransaction.TransferTypes.Prorated
                            For Each dgr As DataGridViewRow In dgNewTransactions.Rows
                                If dgr.Tag Is tt Then
                                    Dim amt As Decimal = 0
                                    ' The sign follows the source transaction, so the amount is
                                    ' added back in the same direction. With a transfer amount of
                                    ' 40, a source of 60 becomes 100 and a source of -60 becomes
                                    ' -100.
                                    If .ARTransaction.Amount > 0 Then
                                        amt = .Amount
                                    Else
                                        amt = -.Amount
                                    End If
                                    ' The source row is matched by reference to .ARTransaction.
                                    ' The Amount change is made on that shared object, so it is
                                    ' visible wherever else the object is held, and not just in
                                    ' the grid cell.
                                    For i As Integer = 0 To dgOldTransactions.Rows.Count - 1
                                        If dgOldTransactions.Rows(i).Tag Is .ARTransaction Then
                                            DirectCast(dgOldTransactions.Rows(i).Tag, ARTransaction).Amount += amt
                                            dgOldTransactions.Rows(i).Cells(4).Value = FormatCurrency(CType(dgOldTransactions.Rows(i).Tag, ARTransaction).Amount, , , , , "$")
                                            ReCalcBalances()
                                        End If
                                    Next
                                    ' The transfer is removed only from the first account whose
                                    ' TAcctID equals the source transaction's account.
                                    For Each tat As TAcctTransactions In mARTAcctTransactions
                                        If tat.TAcctID = tt.ARTransaction.TAcctID Then
                                            tat.NewTAcctTransactions.Remove(tt)
                                            Exit For
                                        End If
                                    Next
                                    dgNewTransactions.Rows.Remove(dgr)

                                End If
                            Next
                        ' Undoes a reversal by putting a row held aside in arReversedRows back
                        ' into the old grid. The match is by ARTransaction ID because the saved
                        ' row's tag may be the transaction or a transfer wrapping it.
                        Case TransferTransaction.TransferTypes.Reversal
                            For Each dgr As DataGridViewRow In arReversedRows
                                ' A reversed row is tagged with either an ARTransaction or a TransferTransaction.
                                Dim dgrTran As ARTransaction = If(TypeOf dgr.Tag Is TransferTransaction, DirectCast(dgr.Tag, TransferTransaction).ARTransaction, DirectCast(dgr.Tag, ARTransaction))
                                If dgrTran.ID = .ARTransaction.ID Then
                                    Dim inserted As Boolean = False
                                    For i As Integer = 0 To dgOldTransactions.Rows.Count - 1
                                        ' Keeps the old grid in posting-date order. With rows
                                        ' posted on days 3 and 10, a restored row from day 7 is
                                        ' inserted at the index of the day-10 row. Rows whose tag
                                        ' is not an ARTransaction are skipped by the comparison.
                                        If TypeOf dgOldTransactions.Rows(i).Tag Is ARTransaction AndAlso DirectCast(dgOldTransactions.Rows(i).Tag, ARTransaction).PostingDate > dgrTran.PostingDate Then
                                            dgOldTransactions.Rows.Insert(i, dgr)
                                            inserted = True
                                            Exit For
                                        End If
                                    Next
                                    ' If no later-dated ARTransaction row exists, the restored row
                                    ' goes at the end.
                                    If inserted = False Then
                                        dgOldTransactions.Rows.Add(dgr)
                                    End If
                                    ReCalcBalances()
                                    ' Exit For comes right after the removal, so the enumeration
                                    ' of arReversedRows never continues over the changed list.
                                    ' Only the first matching saved row is restored.
                                    arReversedRows.Remove(dgr)
                                    Exit For
                                End If
                            Next
                        ' Undoes a refund by finding an unsaved (ID 0) old-grid row flagged as a
                        ' refund with the same amount. Only the first such row is removed, so two
                        ' identical pending refunds are told apart only by order.
                        Case TransferTransaction.TransferTypes.Refund
                            For Each dgr As DataGridViewRow In dgOldTransactions.Rows
                                ' And binds tighter than AndAlso, so the three And tests are
                                ' grouped. They run only after the TypeOf test succeeds, which
                                ' keeps the DirectCasts to ARTransaction tags only.
                                If TypeOf dgr.Tag Is ARTransaction AndAlso DirectCast(dgr.Tag, ARTransaction).ID = 0 And DirectCast(dgr.Tag, ARTransaction).Refund = True And .Amount = DirectCast(dgr.Tag, ARTransaction).Amount Then
                                    dgOldTransactions.Rows.Remove(dgr)
                                    ReCalcBalances()
                                    For Each tat As TAcctTransactions In mARTAcctTransactions
                                        If tat.TAcctID = tt.ARTransaction.TAcctID Then
                                            tat.OldTAcctTransactions.Remove(tt)
                                            Exit For
                                        End If
                                    Next
                                    Exit For
                                End If
                            Next
                        ' Undoes a transfer that added a transaction to the old owner. The
                        ' old-grid row may be tagged with an ARTransaction sharing the transfer's
                        ' ID, or with the transfer object itself.
                        Case TransferTransaction.TransferTypes.NewTransactionOld
                            For Each dgr As DataGridViewRow In dgOldTransactions.Rows
                                If TypeOf dgr.Tag Is ARTransaction Then
                                    If DirectCast(dgr.Tag, ARTransaction).ID = .ARTransaction.ID Then
                                        dgOldTransactions.Rows.Remove(dgr)
                                        ReCalcBalances()
                                        For Each tat As TAcctTransactions In mARTAcctTransactions
                                            If tat.TAcctID = tt.ARTransaction.TAcctID Then
                                                tat.OldTAcctTransactions.Remove(tt)
                                                Exit For
                                            End If
                                        Next
                                        Exit For
                                    End If
                                ElseIf TypeOf dgr.Tag Is TransferTransaction Then
                                    ' Here the row is removed inside the account loop. If no
                                    ' account's TAcctID matches, both the list entry and the grid
                                    ' row are kept.
                                    If dgr.Tag Is tt Then
                                        For Each tat As TAcctTransactions In mARTAcctTransactions
                                            If tat.TAcctID = tt.ARTransaction.TAcctID Then
                                                tat.OldTAcctTransactions.Remove(tt)
                                                dgOldTransactions.Rows.Remove(dgr)
                                                ReCalcBalances()
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        ' Mirrors the NewTransactionOld case for the new grid and the accounts'
                        ' new lists.
                        Case TransferTransaction.TransferTypes.NewTransactionNew
                            For Each dgr As DataGridViewRow In dgNewTransactions.Rows
                                If TypeOf dgr.Tag Is ARTransaction Then
                                    If DirectCast(dgr.Tag, ARTransaction).ID = .ARTransaction.ID Then
                                        dgNewTransactions.Rows.Remove(dgr)
                                        For Each tat As TAcctTransactions In mARTAcctTransactions
                                            If tat.TAcctID = tt.ARTransaction.TAcctID Then
                                                tat.NewTAcctTransactions.Remove(tt)
                                                Exit For
                                            End If
                                        Next
                                        Exit For
                                    End If
                                ElseIf TypeOf dgr.Tag Is TransferTransaction Then
                                    If dgr.Tag Is tt Then
                                        For Each tat As TAcctTransactions In mARTAcctTransactions
                                            If tat.TAcctID = tt.ARTransaction.TAcctID Then
                                                tat.NewTAcctTransactions.Remove(tt)
                                                dgNewTransactions.Rows.Remove(dgr)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                    End Select
                End With
            Next
        End If
    End Sub

#Region " Violations "

    ''' <summary>
    ''' A left press arms the drag. The same mMouseIsDown flag is shared with the maintenance grid
    ''' handlers.
    ''' </summary>
    Private Sub dgOldViolations_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldViolations.CellMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            mMouseIsDown = True
        End If
    End Sub

    ''' <summary>
    ''' The first mouse move while armed with a selection starts a copy drag whose payload is the
    ''' selected-row collection. Clearing the flag afterwards allows one drag per press.
    ''' </summary>
    Private Sub dgOldViolations_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldViolations.CellMouseMove
        If mMouseIsDown And dgOldViolations.SelectedRows.Count > 0 Then
            dgOldViolations.DoDragDrop(dgOldViolations.SelectedRows, DragDropEffects.Copy)
            mMouseIsDown = False
        End If
    End Sub

    ''' <summary>
    ''' Releasing the button disarms the flag, so later moves without a press start no drag.
    ''' </summary>
    Private Sub dgOldViolations_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldViolations.CellMouseUp
        mMouseIsDown = False
    End Sub

    ''' <summary>
    ''' Accepts only payloads stored under the full type name of DataGridViewSelectedRowCollection,
    ''' which is the format name WinForms gives an object passed to DoDragDrop.
    ''' </summary>
    Private Sub dgNewViolations_DragDrop(sender As Object, e As DragEventArgs) Handles dgNewViolations.DragDrop

        If e.Data.GetFormats.Contains("System.Windows.Forms.DataGridViewSelectedRowCollection") Then
            Dim rowCollection As DataGridViewSelectedRowCollection = e.Data.GetData("System.Windows.Forms.DataGridViewSelectedRowCollection")
            ' The rows are copied into an ArrayList because MoveViolations takes that type.
            Dim arRows As New ArrayList
            For Each row As DataGridViewRow In rowCollection
                arRows.Add(row)
            Next
            MoveViolations(arRows)
        End If

    End Sub

    ''' <summary>
    ''' For each source row, scans the whole new grid for the same ViolationID, so duplicates are
    ''' skipped and the cost grows with both row counts. Every row in both grids must carry a
    ''' Violation tag for the casts to work.
    ''' </summary>
    Private Sub MoveViolations(dgsrc As ArrayList)

        For Each row As DataGridViewRow In dgsrc
            Dim EleComp As Boolean = False
            For Each rowdest As DataGridViewRow In dgNewViolations.Rows
                If DirectCast(rowdest.Tag, Violation).ViolationID = DirectCast(row.Tag, Violation).ViolationID Then
                    EleComp = True
                    Exit For
                End If
            Next
            If EleComp = False Then
                Dim r As New DataGridViewRow
                ' The new row is tagged with the object returned by Copy, not with the old grid's
                ' tag.
                Dim v As Violation = DirectCast(row.Tag, Violation).Copy
                r.Tag = v
                ' Cells 0 to 4 are copied in order, and only the status in cell 3 is rewritten.
                ' "Past Due" becomes "Open"; any other status, such as "Closed", is kept as it is.
                r.CreateCells(dgNewViolations, row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, IIf(row.Cells(3).Value = "Past Due", "Open", row.Cells(3).Value), row.Cells(4).Value)
                dgNewViolations.Rows.Add(r)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same duplicate check and cell mapping as MoveViolations, applied to maintenance problems by
    ''' ProblemID.
    ''' </summary>
    Private Sub MoveProblems(dgsrc As ArrayList)

        For Each row As DataGridViewRow In dgsrc
            Dim EleComp As Boolean = False
            For Each rowdest As DataGridViewRow In dgNewMaintenance.Rows
                If DirectCast(rowdest.Tag, MaintenanceProblem).ProblemID = DirectCast(row.Tag, MaintenanceProblem).ProblemID Then
                    EleComp = True
                    Exit For
                End If
            Next
            If EleComp = False Then
                Dim r As New DataGridViewRow
                ' Unlike the other copy paths, this tags the new row with the source
                ' MaintenanceProblem itself, so both grids hold the same object.
                Dim mp As MaintenanceProblem = DirectCast(row.Tag, MaintenanceProblem)

                r.Tag = mp
                r.CreateCells(dgNewMaintenance, row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, IIf(row.Cells(3).Value = "Past Due", "Open", row.Cells(3).Value), row.Cells(4).Value)
                dgNewMaintenance.Rows.Add(r)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Shows the copy cursor only when the drag carries selected grid rows; any other payload is
    ''' refused.
    ''' </summary>
    Private Sub dgNewViolations_DragEnter(sender As Object, e As DragEventArgs) Handles dgNewViolations.DragEnter
        If e.Data.GetFormats.Contains("System.Windows.Forms.DataGridViewSelectedRowCollection") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgNewViolations_DragOver(sender As Object, e As DragEventArgs) Handles dgNewViolations.DragOver
        ' e.Effect is converted to Boolean here, which is true for any effect other than None. An
        ' effect set to None on DragEnter therefore stays None for the rest of the drag.
        If e.Data.GetFormats.Contains("System.Windows.Forms.DataGridViewSelectedRowCollection") And e.Effect Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Removes only the first selected row, even when several are selected. The old grid is not
    ''' touched.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem1.Click
        If dgNewViolations.SelectedRows.Count > 0 Then
            dgNewViolations.Rows.Remove(dgNewViolations.SelectedRows(0))
        End If
    End Sub

    ''' <summary>
    ''' Context-menu path with the same duplicate check, Copy tagging and status mapping as
    ''' MoveViolations, fed directly from the old grid's selection.
    ''' </summary>
    Private Sub TransferToNewOwnerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferToNewOwnerToolStripMenuItem.Click
        For Each row As DataGridViewRow In dgOldViolations.SelectedRows
            Dim EleComp As Boolean = False
            For Each rowdest As DataGridViewRow In dgNewViolations.Rows
                If DirectCast(rowdest.Tag, Violation).ViolationID = DirectCast(row.Tag, Violation).ViolationID Then
                    EleComp = True
                    Exit For
                End If
            Next
            If EleComp = False Then
                Dim r As New DataGridViewRow
                Dim v As Violation = DirectCast(row.Tag, Violation).Copy

                r.Tag = v
                r.CreateCells(dgNewViolations, row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, IIf(row.Cells(3).Value = "Past Due", "Open", row.Cells(3).Value), row.Cells(4).Value)
                dgNewViolations.Rows.Add(r)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The transfer command is enabled only while the old grid has a selection, so the handler
    ''' above never runs over an empty selection from the menu.
    ''' </summary>
    Private Sub cmnuViolations_Opening(sender As Object, e As CancelEventArgs) Handles cmnuViolations.Opening
        TransferToNewOwnerToolStripMenuItem.Enabled = dgOldViolations.SelectedRows.Count > 0

    End Sub

#End Region

#Region " Maintenance "

    ''' <summary>
    ''' Same drag arming as the violations grid, sharing the one mMouseIsDown flag.
    ''' </summary>
    Private Sub dgOldMaintenance_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldMaintenance.CellMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            mMouseIsDown = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a copy drag of the selected maintenance rows, once per press.
    ''' </summary>
    Private Sub dgOldMaintenance_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldMaintenance.CellMouseMove
        If mMouseIsDown And dgOldMaintenance.SelectedRows.Count > 0 Then
            dgOldMaintenance.DoDragDrop(dgOldMaintenance.SelectedRows, DragDropEffects.Copy)
            mMouseIsDown = False
        End If
    End Sub

    Private Sub dgOldMaintenance_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgOldMaintenance.CellMouseUp
        mMouseIsDown = False
    End Sub

    ''' <summary>
    ''' Does its copying inline rather than through MoveProblems, and tags new rows with the result
    ''' of Copy instead of the source object.
    ''' </summary>
    Private Sub dgNewMaintenance_DragDrop(sender As Object, e As DragEventArgs) Handles dgNewMaintenance.DragDrop

        If e.Data.GetFormats.Contains("System.Windows.Forms.DataGridViewSelectedRowCollection") Then
            Dim rowCollection As DataGridViewSelectedRowCollection = e.Data.GetData("System.Windows.Forms.DataGridViewSelectedRowCollection")

            For Each row As DataGridViewRow In rowCollection
                Dim EleComp As Boolean = False
                For Each rowdest As DataGridViewRow In dgNewMaintenance.Rows
                    ' The ProblemID comparison skips problems already in the new grid. Every row
                    ' in both grids must carry a MaintenanceProblem tag.
                    If DirectCast(rowdest.Tag, MaintenanceProblem).ProblemID = DirectCast(row.Tag, MaintenanceProblem).ProblemID Then
                        EleComp = True
                        Exit For
                    End If
                Next
                If EleComp = False Then
                    Dim r As New DataGridViewRow
                    Dim mp As MaintenanceProblem = DirectCast(row.Tag, MaintenanceProblem).Copy
                    r.Tag = mp
                    ' "Past Due" in cell 3 becomes "Open"; the other four cells are copied
                    ' unchanged.
                    r.CreateCells(dgNewMaintenance, row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, IIf(row.Cells(3).Value = "Past Due", "Open", row.Cells(3).Value), row.Cells(4).Value)
                    dgNewMaintenance.Rows.Add(r)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Accepts only drags carrying selected grid rows, as for the violations grid.
    ''' </summary>
    Private Sub dgNewMaintenance_DragEnter(sender As Object, e As DragEventArgs) Handles dgNewMaintenance.DragEnter
        If e.Data.GetFormats.Contains("System.Windows.Forms.DataGridViewSelectedRowCollection") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgNewMaintenance_DragOver(sender As Object, e As DragEventArgs) Handles dgNewMaintenance.DragOver
        ' As with the violations grid, any non-None effect counts as true, so a refused drag stays
        ' refused.
        If e.Data.GetFormats.Contains("System.Windows.Forms.DataGridViewSelectedRowCollection") And e.Effect Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Removes the first selected row from the new grid only.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem2.Click
        If dgNewMaintenance.SelectedRows.Count > 0 Then
            dgNewMaintenance.Rows.Remove(dgNewMaintenance.SelectedRows(0))
        End If
    End Sub

    ''' <summary>
    ''' Context-menu copy of the selected old maintenance rows, using Copy and the same duplicate
    ''' check and status mapping as the drop handler.
    ''' </summary>
    Private Sub TransferToNewOwnerToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TransferToNewOwnerToolStripMenuItem1.Click
        For Each row As DataGridViewRow In dgOldMaintenance.SelectedRows
            Dim EleComp As Boolean = False
            For Each rowdest As DataGridViewRow In dgNewMaintenance.Rows
                If DirectCast(rowdest.Tag, MaintenanceProblem).ProblemID = DirectCast(row.Tag, MaintenanceProblem).ProblemID Then
                    EleComp = True
                    Exit For
                End If
            Next
            If EleComp = False Then
                Dim r As New DataGridViewRow
                Dim mp As MaintenanceProblem = DirectCast(row.Tag, MaintenanceProblem).Copy
                r.Tag = mp
                r.CreateCells(dgNewMaintenance, row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, IIf(row.Cells(3).Value = "Past Due", "Open", row.Cells(3).Value), row.Cells(4).Value)
                dgNewMaintenance.Rows.Add(r)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Enables the transfer command only when old maintenance rows are selected.
    ''' </summary>
    Private Sub cmnuProblems_Opening(sender As Object, e As CancelEventArgs) Handles cmnuProblems.Opening
        TransferToNewOwnerToolStripMenuItem1.Enabled = dgOldMaintenance.SelectedRows.Count > 0

    End Sub

#End Region

End Class
