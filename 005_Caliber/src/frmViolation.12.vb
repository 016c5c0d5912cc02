' Handles the context menus of the violation form's letters and actions grids: enabling menu
' items, reprinting a letter, deleting letters, and deleting actions with an optional fine
' reversal. Two data models run side by side, chosen by bUseNewProcess. In the old model each
' letters row's Tag is the ViolationAction itself. In the new model each letters row holds an
' ActionLetter whose RefID matches the ID of a ViolationAction in dgActions, and whose ActionLinks
' point to printed documents by PDocID. Every handler mutates the shared curViolation.Actions list
' and both grids in step, then recomputes the follow-up label. Each method wraps its body in
' MethodTimeLogger Enter, Fault and Log calls timed by a stopwatch.
Imports System.ComponentModel
Imports System.Reflection
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Enums
Imports Serilog
Imports SharedObjects

Partial Public Class frmViolation
    Inherits XtraForm

    ''' <summary>
    ''' Reprints the selected letter. If the print succeeds or the letter is delivered, it records a
    ''' new ReprintedLetter action that copies the source action's references, saves the violation,
    ''' and refreshes the actions grid and follow-up date. When no row is selected or no matching
    ''' action is found, nothing is printed or recorded; only the timing is logged.
    ''' </summary>
    Private Sub ReprintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReprintToolStripMenuItem.Click
        ' Logs entry under the same category string used by the Log call in Finally, so the entry
        ' and the elapsed time pair up.
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Toolboxes.Violation Viewer.Violation",
            New Object() {sender, e},
            False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Only the first selected row is used, even when several rows are selected.
            If dgLetters.SelectedRows.Count > 0 Then
                Dim va As ViolationAction = Nothing
                Dim bArchived As Boolean = False

                Dim row As DataGridViewRow = dgLetters.SelectedRows(0)

                ' In the old model the row's Tag is the action itself. In the new model a linear
                ' search of all action rows finds the one whose ID equals the letter's RefID. If
                ' none matches, va stays Nothing and the reprint is skipped.
                If Not bUseNewProcess Then
                    va = CType(row.Tag, ViolationAction)
                Else
                    Dim al As ActionLetter = CType(row.Tag, ActionLetter)

                    For Each atRow As DataGridViewRow In dgActions.AllRows
                        ' CType rather than TryCast means every action row's Tag must be a
                        ' ViolationAction; any other Tag raises an InvalidCastException, which the
                        ' outer Catch logs and rethrows.
                        If CType(atRow.Tag, ViolationAction).ID = al.RefID Then
                            va = CType(atRow.Tag, ViolationAction)
                            Exit For
                        End If
                    Next
                End If

                If va IsNot Nothing Then
                    Dim PDocIDs As New ArrayList
                    Dim bLetterDelivered As Boolean = False
                    Dim bPrintSuccess As Boolean

                    ' PDocIDs is an ArrayList reference, so the call can fill it. It is read
                    ' afterwards to link the new action to each printed document and to report the
                    ' count in the logs.
                    bPrintSuccess = PrintThisViolation(va, False, False, bArchived, PDocIDs, bLetterDelivered, True)

                    ' A letter that was delivered counts as resent even when the print itself
                    ' reported failure.
                    If bPrintSuccess OrElse bLetterDelivered Then

                        Dim newVA As New ViolationAction

                        ' With TemplateName "Notice" and bArchived True, this yields "Resent
                        ' 'Notice' letter from archive."; with bArchived False the suffix is
                        ' empty.
                        newVA.Action = $"Resent '{va.TemplateName}' letter{IIf(bArchived, " from archive", "")}."
                        newVA.ActionDate = Now
                        newVA.ActionType = ViolationActions.ReprintedLetter
                        newVA.Author = SharedObjects.Globals.gUsr.DisplayFL
                        newVA.Printed = True
                        newVA.RefType = va.RefType
                        newVA.RefID = va.RefID
                        newVA.Source = Violation.ViolationSources.Action
                        newVA.StageID = va.StageID
                        newVA.TemplateID = va.TemplateID
                        newVA.TemplateName = va.TemplateName
                        ' The violation ID comes from the form's current violation, not from the
                        ' source action.
                        newVA.ViolationID = curViolation.ViolationID

                        ' The new model copies every PDoc ID into a fresh list on the new action.
                        ' The old model stores PDocID 0, so the reprint links to no document.
                        If bUseNewProcess Then
                            newVA.PDocIDList = New ArrayList

                            If PDocIDs IsNot Nothing AndAlso PDocIDs.Count > 0 Then
                                For Each PDocID As Integer In PDocIDs
                                    newVA.PDocIDList.Add(PDocID)
                                Next
                            End If
                        Else
                            newVA.PDocID = 0
                        End If

                        ' Inserted at index 0 before SaveViolation(False), so the save includes
                        ' the new action, and before LoadActions, so the rebuilt grid shows it.
                        curViolation.Actions.Insert(0, newVA)

                        SaveViolation(False)

                        LoadActions()

                        ' After the recalculation, the label shows the next follow-up picker date
                        ' when bLastNotificationExists is True and "Now" otherwise. The same
                        ' sequence runs after an action is deleted.
                        LastNotificationDate = GetLastNotificationDateAndSetNextAction()

                        If bLastNotificationExists Then
                            lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                        Else
                            lblFollowUpDate.Text = "Now"
                        End If

                        ' Unchecks the print box after a reprint has been recorded.
                        chkPrint.Checked = False

                        ' Records the outcome flags and link count on success. The Warning branch
                        ' below logs reprints that left no action record, so they can still be
                        ' traced.
                        _logger.ForContext(
                            "MethodName", NameOf(ReprintToolStripMenuItem_Click)
                            ).Information(
                            "Recorded ReprintedLetter ViolationAction for ViolationID {ViolationID} with {PDocCount} PDoc link(s). bPrintOk={PrintOk}, bDelivered={Delivered}.",
                            curViolation.ViolationID,
                            PDocIDs.Count,
                            bPrintSuccess,
                            bLetterDelivered)
                    Else
                        _logger.ForContext(
                            "MethodName", NameOf(ReprintToolStripMenuItem_Click)
                            ).Warning(
                            "Violation letter reprint for ViolationID {ViolationID} was not recorded. bPrintOk={PrintOk}, bDelivered={Delivered}, PDocCount={PDocCount}.",
                            curViolation.ViolationID,
                            bPrintSuccess,
                            bLetterDelivered,
                            PDocIDs.Count)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Fault logs the exception and the bare Throw rethrows it with its stack trace intact;
            ' Finally still records the elapsed time.
            LoggingService.MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod(),
            ex)

            Throw
        Finally
            ' Stop the stopwatch and record performance data.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected letter. In the old model it deletes the action behind the letter and
    ''' removes it from both grids and curViolation.Actions. In the new model it deletes one or more
    ''' document links from the ActionLetter and removes rows for letters left with no links. It can
    ''' also delete the owning action once all of that action's letters are gone.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Toolboxes.Violation Viewer.Violation",
            New Object() {sender, e},
            False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Filled by the Delete and DeleteLink calls and shown to the user whenever one of them
            ' returns False.
            Dim sError As String = ""

            ' Exit Try statements inside this inner Try jump past the remaining steps. Errors
            ' raised here are shown to the user and swallowed, so they never reach the outer Fault
            ' logging.
            Try
                If Not bUseNewProcess Then
                    If dgLetters.SelectedRows.Count > 0 AndAlso
                       MsgBox("Are you sure you want to delete this letter?", vbQuestion + vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then

                        Dim va As ViolationAction = CType(dgLetters.SelectedRows(0).Tag, ViolationAction)

                        ' The database delete comes first, so when it fails the grids and
                        ' curViolation.Actions are left untouched.
                        If Not va.Delete(sError) Then
                            MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Try
                        Else
                            dgLetters.RemoveRow(dgLetters.SelectedRows(0))

                            curViolation.Actions.Remove(va)

                            ' The same ViolationAction also appears in the actions grid. Only the
                            ' first row with a matching ID is removed, and the loop exits right
                            ' after RemoveRow, before the changed AllRows indexes matter.
                            For iRow As Integer = 0 To dgActions.AllRows.Count - 1
                                If CType(dgActions.AllRows(iRow).Tag, ViolationAction).ID = va.ID Then
                                    dgActions.RemoveRow(dgActions.AllRows(iRow))
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    Dim bDeleteAction As Boolean = False

                    If dgLetters.SelectedRows.Count > 0 Then
                        Dim ltr As ActionLetter = TryCast(dgLetters.SelectedRows(0).Tag, ActionLetter)

                        If ltr IsNot Nothing AndAlso ltr.Count > 0 Then
                            ' With several links, frmLetterList lets the user pick which documents
                            ' to delete. Links are deleted one by one by PDocID, and the first
                            ' failure shows its error and stops, so links deleted before it stay
                            ' deleted. Cancelling the dialog deletes nothing but still falls
                            ' through to the cleanup below.
                            If ltr.Count > 1 Then
                                Using oLetterList As New frmLetterList(ltr.ActionLinks)

                                    If oLetterList.ShowDialog() = DialogResult.OK Then
                                        If oLetterList.SelectedList IsNot Nothing Then
                                            For Each link As ActionLink In oLetterList.SelectedList
                                                If Not ltr.DeleteLink(link.PDocID, sError) Then
                                                    MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    Exit Try
                                                End If
                                            Next
                                        Else
                                            MessageBox.Show("No letters selected.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Try
                                        End If
                                    End If
                                End Using
                            ElseIf ltr.Count = 1 AndAlso
                                   MessageBox.Show("Are you sure you wish to delete this letter?", AlmeVo.Globals.gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' With exactly one link, the user confirms and that single link is
                                ' deleted.
                                Dim link As ActionLink = ltr.ActionLinks(0)
                                If Not ltr.DeleteLink(link.PDocID, sError) Then
                                    MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Try
                                Else
                                    ' Resets the local count and link list so the emptiness checks
                                    ' below treat this letter as having no links left.
                                    ltr.Count = 0
                                    ltr.ActionLinks = New List(Of ActionLink)
                                End If
                            End If
                        End If

                        ' Remove all rows from the letters delete.
                        If ltr.ActionLinks.Count <= 0 Then
                            ' When the letter has no links left, every letters row with the same
                            ' RefID is removed. The loop runs backwards so each removal does not
                            ' shift rows still to be visited. The user is then asked whether the
                            ' owning action should go too.
                            For row As Integer = dgLetters.AllRows.Count - 1 To 0 Step -1
                                Dim r As DataGridViewRow = dgLetters.AllRows(row)

                                Dim rl As ActionLetter = TryCast(r.Tag, ActionLetter)

                                If rl IsNot Nothing AndAlso rl.RefID = ltr.RefID Then
                                    dgLetters.RemoveRow(r)
                                End If
                            Next

                            ' If this is the last letter then the action itself is not longer necessary,
                            ' so it can be deleted.  Ask the user first though.
                            If MessageBox.Show("All letters for this action have been deleted. Would you like to delete the action as well?", AlmeVo.Globals.gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' Need to delete the action here.
                                bDeleteAction = True
                            End If
                        End If

                        ' Only set when the user agreed. The action is looked up by ID = RefID in
                        ' the actions grid; if none is found, nothing more is deleted.
                        If bDeleteAction Then
                            Dim va As ViolationAction = Nothing
                            Dim dgrActions As DataGridViewRow = Nothing

                            ' Find the action this was linked to.
                            For Each r As DataGridViewRow In dgActions.AllRows
                                Dim curVA As ViolationAction = CType(r.Tag, ViolationAction)

                                If curVA.ID = ltr.RefID Then
                                    va = curVA
                                    dgrActions = r
                                    Exit For
                                End If
                            Next

                            If va IsNot Nothing Then
                                ' The action's database delete comes before the grid row and the
                                ' collection entry are removed; on failure both stay in place.
                                If Not va.Delete(sError) Then
                                    MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Try
                                End If

                                dgActions.RemoveRow(dgrActions)

                                curViolation.Actions.Remove(va)
                            End If
                        End If

                        ' This is if we have deleted the last letter for this action.  We'll need to remove the row.  If
                        ' it was the only letter for this action we'll need to remove the action as well.
                        Dim rowsToRemove As New ArrayList
                        ' Final sweep: collects every letters row whose ActionLinks list is empty,
                        ' then removes those rows in a second loop so AllRows is not changed while
                        ' it is being walked. CType requires every letters row's Tag to be an
                        ' ActionLetter.
                        For iRow As Integer = 0 To dgLetters.AllRows.Count - 1
                            Dim r As DataGridViewRow = dgLetters.AllRows(iRow)

                            If CType(r.Tag, ActionLetter).ActionLinks.Count <= 0 Then rowsToRemove.Add(r)
                        Next
                        If rowsToRemove IsNot Nothing AndAlso rowsToRemove.Count > 0 Then
                            For Each row As DataGridViewRow In rowsToRemove
                                dgLetters.RemoveRow(row)
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Shows the error text to the user without rethrowing it.
                MessageBox.Show(ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod(),
            ex)

            Throw
        Finally
            ' Stop the stopwatch and record performance data.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the letters context menu before it opens. Reprint is enabled only when the selected
    ''' letter's action is SentLetter. Delete is enabled for any selection, except that a
    ''' reprintable letter can be deleted only by a user with the Administrator role property. With
    ''' no selection, both items are disabled. The menu still opens because e.Cancel is never set.
    ''' </summary>
    Private Sub cmnuLetters_Opening(sender As Object, e As CancelEventArgs) Handles cmnuLetters.Opening
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Toolboxes.Violation Viewer.Violation",
            New Object() {sender, e},
            False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dgLetters.SelectedRows.Count > 0 Then
                Dim bIsReprintable As Boolean = False

                DeleteToolStripMenuItem.Enabled = True

                If Not bUseNewProcess Then
                    If CType(dgLetters.SelectedRows(0).Tag, ViolationAction).ActionType = ViolationActions.SentLetter Then bIsReprintable = True
                Else
                    Dim al As ActionLetter = TryCast(dgLetters.SelectedRows(0).Tag, ActionLetter)

                    If al IsNot Nothing Then
                        Dim refID As Integer = al.RefID

                        ' Declared without a value, so it keeps the enum's default when no action
                        ' row matches the letter's RefID, and the SentLetter test below compares
                        ' that default.
                        Dim actionType As ViolationActions
                        For Each dgv As DataGridViewRow In dgActions.AllRows
                            Dim va As ViolationAction = TryCast(dgv.Tag, ViolationAction)
                            If va IsNot Nothing AndAlso al.RefID = va.ID Then
                                actionType = va.ActionType
                                Exit For
                            End If
                        Next

                        If actionType = ViolationActions.SentLetter Then
                            bIsReprintable = True
                        End If
                    End If
                End If

                If bIsReprintable Then
                    ReprintToolStripMenuItem.Enabled = True

                    ' Deleting a sent letter is restricted here; non-sent letters stay deletable
                    ' by anyone.
                    If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Then
                        DeleteToolStripMenuItem.Enabled = False
                    End If
                Else
                    ReprintToolStripMenuItem.Enabled = False
                End If
            Else
                ReprintToolStripMenuItem.Enabled = False
                DeleteToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod(),
            ex)

            Throw
        Finally
            ' Stop the stopwatch and record performance data.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected action. This requires the "Delete Action History" role property. In the
    ''' new model, letters linked to the action block the delete until the user accepts a warning
    ''' that lists their documents. For a LeinFee action with fines, the user can also choose to
    ''' reverse the fine. Afterwards the grids, fines, next actions and follow-up label are
    ''' refreshed.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem1.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Toolboxes.Violation Viewer.Violation",
            New Object() {sender, e},
            False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Delete Action History") Then
                If dgActions.SelectedRows.Count > 0 Then
                    Dim va As ViolationAction = CType(dgActions.SelectedRows(0).Tag, ViolationAction)
                    ' Starts out valid. In the new model, any letters row whose RefID equals the
                    ' action's ID clears this flag.
                    Dim bIsValid As Boolean = True

                    If bUseNewProcess Then
                        Dim oList As New List(Of ComboObj)

                        For Each dgvr As DataGridViewRow In dgLetters.AllRows
                            Dim lt As ActionLetter = TryCast(dgvr.Tag, ActionLetter)

                            ' A linked letter with no ActionLinks still clears bIsValid but adds
                            ' nothing to oList. In that case no warning dialog is shown and the
                            ' flag stays False, so nothing is deleted.
                            If lt IsNot Nothing AndAlso lt.RefID = va.ID Then
                                bIsValid = False

                                If lt.ActionLinks IsNot Nothing AndAlso lt.ActionLinks.Count > 0 Then
                                    For Each link As ActionLink In lt.ActionLinks
                                        oList.Add(New ComboObj(link.PDocID, link.ToString))
                                    Next
                                End If
                            End If
                        Next

                        ' Each entry pairs a PDocID with the link's text; pressing OK on the
                        ' warning dialog restores bIsValid.
                        If oList.Count > 0 Then
                            Dim listTest As New SharedObjects.frmListWarning(oList)

                            If listTest.ShowDialog = DialogResult.OK Then
                                bIsValid = True
                            End If
                            listTest.Dispose()
                        End If
                    End If

                    If bIsValid Then
                        ' Add ability to reverse Fine transactions made by Fine action.
                        Dim bReverseFine As Boolean = False
                        Dim sError As String = ""

                        If MsgBox("Are you sure you want to delete this action?", vbQuestion + vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                            ' The reversal question is asked only for LeinFee actions with at
                            ' least one fine. Cancel leaves the outer Try, so no delete happens
                            ' and Finally still logs timing. Yes sets bReverseFine; No deletes the
                            ' action without reversing.
                            If va.ActionType = ViolationActions.LeinFee AndAlso GetViolationActionFineCount(va.ID) > 0 Then
                                Dim answer As MsgBoxResult = MsgBox("Do you want to reverse this fine?", vbQuestion + vbYesNoCancel, "Reverse Fine")

                                If answer = MsgBoxResult.Cancel Then
                                    Exit Try
                                Else
                                    bReverseFine = answer = MsgBoxResult.Yes
                                End If
                            End If

                            ' Reversal needs the "Manage AR Transactions" role property. If the
                            ' reversal fails or the permission is missing, the user may still
                            ' continue; answering No leaves the Sub, and Finally still runs.
                            If va.ActionType = ViolationActions.LeinFee And bReverseFine Then
                                If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage AR Transactions", True) Then
                                    If Not ReverseFine(va) Then
                                        If MsgBox("Unable to reverse the fine.  If you continue, you will have to manually reverse the fine from the owner's account." + vbCrLf + vbCrLf + "Do you wish to continue anyway?", vbQuestion + vbYesNo, "Fine Reversal Failed") = MsgBoxResult.No Then
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If MsgBox("Current user lacks sufficient permissions to reverse fines.  If you continue, the fine will have to be manually reversed from the owner's account by a user with sufficient privileges." + vbCrLf + vbCrLf + "Do you wish to continue anyway?", vbQuestion + vbYesNo, "Fine Reversal Failed") = MsgBoxResult.No Then
                                        Exit Sub
                                    End If
                                End If
                            End If

                            ' The database delete comes before any grid or collection change, so
                            ' on failure the form is left as it was.
                            If Not va.Delete(sError) Then
                                MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Try
                            End If

                            dgActions.RemoveRow(dgActions.SelectedRows(0))

                            curViolation.Actions.Remove(va)

                            ' The old model removes every letters row whose action ID matches,
                            ' collected first and then removed. The new model removes only the
                            ' first letters row whose RefID matches.
                            If Not bUseNewProcess Then
                                Dim toDelete As New ArrayList
                                For Each row As DataGridViewRow In dgLetters.AllRows
                                    If CType(row.Tag, ViolationAction).ID = va.ID Then
                                        toDelete.Add(row)
                                    End If
                                Next
                                For Each row2 As DataGridViewRow In toDelete
                                    dgLetters.RemoveRow(row2)
                                Next
                                toDelete.Clear()
                            Else
                                Dim letterRow As DataGridViewRow = Nothing

                                For Each dgr As DataGridViewRow In dgLetters.AllRows
                                    If CType(dgr.Tag, ActionLetter).RefID = va.ID Then
                                        letterRow = dgr
                                        Exit For
                                    End If
                                Next

                                If letterRow IsNot Nothing Then
                                    dgLetters.RemoveRow(letterRow)
                                End If
                            End If

                            ' After a reversal, the fines collection is cleared and LoadFines is
                            ' called, so the fines display is rebuilt.
                            If bReverseFine Then
                                curViolation.Fines.Clear()
                                LoadFines()
                            End If

                            ' Refreshes next actions and then recomputes the follow-up date and
                            ' label, the same way a reprint does.
                            LoadNextActions()
                            LastNotificationDate = GetLastNotificationDateAndSetNextAction()

                            If bLastNotificationExists Then
                                lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                            Else
                                lblFollowUpDate.Text = "Now"
                            End If
                        End If
                    End If
                End If
            Else
                ' Shown when the current user lacks the required role property; nothing is
                ' deleted.
                MsgBox(
                    "You must have administrator privileges or the role property 'Delete Action History' enabled to perform this action.",
                    vbExclamation,
                    "Task Not Allowed")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod(),
            ex)

            Throw
        Finally
            ' Stop the stopwatch and record performance data.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Reverses the AR transaction behind a fine action and removes the action's fine record. It
    ''' returns True only when every step succeeds. Any missing data, cancelled dialog, refused
    ''' date, closed period, failed reversal, database error or exception returns False. The caller
    ''' then lets the user choose whether to delete the action anyway.
    ''' </summary>
    Private Function ReverseFine(va As ViolationAction) As Boolean
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Toolboxes.Violation Viewer.Violation",
            New Object() {va},
            False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sError As String = ""
            Dim selDate As New SharedObjects.frmSelDateAndReason
            Dim ds As New DataSet
            Dim SQL As String = ""

            Try
                ' The stored procedure fills table "ART" in ds. A failed fill or an empty result
                ' means there is no fine transaction to reverse.
                SQL = "EXEC GetARTransactionFromViolationActionIDWithFine " & xNullFunctions.iNull(va.ID, 1, True)
                If Not Globals.DT.SelectFill(SQL, "ART", ds, sError) Then
                    Return False
                End If
                If ds.Tables("ART").Rows.Count = 0 Then
                    Return False
                End If

                ' Only the first returned row is used.
                Dim art As New ARTransaction(ds.Tables("ART").Rows(0), 1)

                If art Is Nothing Then Return False
                ' A transaction that has already been reversed is not reversed again, and the
                ' method returns False.
                If art.Reversed Then Return False
                ' Defaults the reversal date picker to the original posting date.
                selDate.SelectedDate = art.PostingDate

                If selDate.ShowDialog() = DialogResult.OK Then
                    ' The floor is midnight of the posting day, so any time on the posting day
                    ' passes. For example, with a posting at 3:45 PM, a later time that same day
                    ' is accepted and any time the day before is refused.
                    If selDate.SelectedDate < New Date(art.PostingDate.Year, art.PostingDate.Month, art.PostingDate.Day, 0, 0, 0) Then
                        MsgBox("You cannot select a reversal date prior to the original posting date.", vbOKOnly Or vbInformation, AlmeVo.Globals.gBrandName)

                        ' The user gets one more try. A second date before the floor, or
                        ' cancelling the dialog, returns False.
                        If selDate.ShowDialog() = DialogResult.OK Then
                            If selDate.SelectedDate < New Date(art.PostingDate.Year, art.PostingDate.Month, art.PostingDate.Day, 0, 0, 0) Then
                                MsgBox("You cannot select a reversal date prior to the original posting date.", vbOKOnly Or vbInformation, AlmeVo.Globals.gBrandName)
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    End If

                    'check closing
                    If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(art.ClientID, ClosingTypes.AR, selDate.SelectedDate) Then
                        ' If the AR period for this client and date is closed, ClosedPeriodMsgBox
                        ' decides whether posting may go ahead; False aborts the reversal.
                        If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                            Return False
                        End If
                    End If

                    ' ask if they want to reverse all of the interest
                    Dim bUndoInterest As Boolean = False

                    ' Crediting the interest is offered only when interest has been applied, and
                    ' only on a Yes answer.
                    If art.InterestHasBeenApplied Then
                        If MsgBox("Interest fees have been charged to this Transaction, do you wish to credit those fees?", vbQuestion + vbYesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then bUndoInterest = True
                    End If

                    ' Reverses the entry on the selected date with the given reason; on failure
                    ' the error text is shown and False is returned.
                    If Not art.ReverseEntry(Globals.DT, selDate.SelectedDate, bUndoInterest, selDate.ReversalReason, sError, False, False) Then
                        MsgBox(sError)
                        Return False
                    End If

                    'delete from ViolationFines
                    SQL = "EXEC DeleteFineFromViolationActionID " & xNullFunctions.iNull(va.ID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                    ' Cleared first so a non-empty value afterwards can only come from this
                    ' ExecuteSQL call. If it fails, False is returned even though the AR reversal
                    ' above has already been posted.
                    sError = ""
                    Globals.DT.ExecuteSQL(SQL, sError, Nothing)
                    If sError <> "" Then
                        MsgBox(sError)
                        Return False
                    End If
                Else
                    Return False
                End If

            Catch ex As Exception
                ' Exceptions raised inside the inner Try turn into False, so they never reach the
                ' outer Fault logging.
                Return False
            Finally
                ' Runs on every path, including the early returns, so the date dialog is always
                ' disposed.
                selDate.Dispose()
            End Try

            ' Reached only after the reversal and the fine-record delete have both succeeded.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod(),
            ex)

            Throw
        Finally
            ' Stop the stopwatch and record performance data.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function
End Class
