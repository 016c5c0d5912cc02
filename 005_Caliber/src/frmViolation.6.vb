' Records manual follow-up work on the current violation: an optional fine posted to accounts
' receivable, a pending-letter action, an optional immediate send, and audit entries when the
' status combo changes. Every recording path builds a ViolationAction, inserts it at index 0 of
' curViolation.Actions, calls SaveViolation(False), then reloads the on-screen action list. The
' handlers share form state: curViolation, curClient, curGroup, curUnitAccountID, bIsLoading,
' LastNotificationDate and bLastNotificationExists. Each handler wraps its body in
' MethodTimeLogger Enter, Fault and Log calls around a stopwatch and rethrows any fault.
Imports AlmeVo
Imports SharedObjects
Imports System.ComponentModel

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm


#Region "EV.3 - Declarations"

#End Region

#Region "EO.1 - Events - Do Not Split"
    ''============================================
    Private Sub AddAction()

        'Journaled.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", False)
        ' The stopwatch is stopped and its elapsed time logged in the Finally block, so early Exit
        ' Sub and Return paths are timed as well.
        Dim sw = Stopwatch.StartNew()
        Try


            ' The dialog is seeded with the form's next follow-up date and the client; unless it
            ' returns OK, nothing is recorded.
            Dim frm As New frmAction(dpNextFollowUpDate.Value, curClient.ClientID)
            Dim sError As String = ""
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim act As New Common_Objects.ViolationAction
                Dim fine As Common_Objects.Fine = Nothing

                ' A fine is only attempted when the dialog asks for one and this amount is
                ' positive; the same amount is reused for the pending-fine note on the letter
                ' action.
                Dim FineAmount As Decimal = xNullFunctions.decNull(frm.FineText)
                If frm.AssessFine And FineAmount > 0 Then

                    ' A zero posting code or transaction account blocks AR posting. The user is
                    ' asked whether to go on, except under gCaliberExpress, which continues
                    ' silently. Answering No leaves the method with nothing recorded.
                    If curClient.CompliancePostingCodeID = 0 Or curClient.ComplianceTransactionAccountID = 0 Then
                        If Not gCaliberExpress AndAlso MsgBox("A fine is set to be assessed for this action, but because of improper client settings, the fine cannot be assessed.  This is because either the Compliance Posting Code or the Compliance Transaction Account (or both) have not been set in the Client Info toolbox." & vbCrLf & vbCrLf & "Do you wish to continue with this notification process anyway?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Unable to Assess Fine") = MsgBoxResult.No Then Exit Sub
                    Else
                        Dim art As New Common_Objects.ARTransaction
                        ' When the client has no compliance cost center, the posting code's cost
                        ' center for the current group is used instead.
                        Dim arcostCenterID As Integer = curClient.ComplianceCostCenterID
                        If arcostCenterID = 0 Then

                            arcostCenterID = curClient.CompliancePostingCode.CostCenterIDByGroup(curGroup.ID)
                        End If
                        Dim trnProc As New Common_Objects.TransactionProcess(arcostCenterID)

                        ' The fine is created before posting and set back to Nothing on any
                        ' failure, so the later letter action records no fine reference.
                        fine = New Common_Objects.Fine
                        Try
                            With art
                                .ARBasis = SharedObjects.Globals.GetClientARBasis(curClient.ClientID)
                                .Amount = FineAmount
                                .BatchID = 0
                                .ClientID = curClient.ClientID
                                .CostCenterID = arcostCenterID
                                .CCID = .CostCenterID
                                .PostingCode = curClient.CompliancePostingCode
                                .PostingCodeID = curClient.CompliancePostingCodeID
                                ' The description joins category, item and violation number, e.g.
                                ' "Landscaping - Weeds (V-100)". The casts throw when a combo has
                                ' no selection, which lands in the catch below.
                                .Description = CType(cboCategories.SelectedItem, Common_Objects.KBCategory).CategoryName & " - " & CType(cboItems.SelectedItem, Common_Objects.KBItem).ItemName & " (" & curViolation.ViolationNumber & ")"
                                .PostingDate = Today
                                .RefNumber = ""
                                .Source = Enums.TransactionSources.Standard
                                .SplitLinkID = 0
                                .TAcctID = curClient.ComplianceTransactionAccountID
                                .UnitAccountID = curUnitAccountID
                                .AppliedPayments.Clear()
                            End With
                            With trnProc

                                .ARTransactions.Add(art)
                                .Amount = FineAmount
                                .Description = CType(cboCategories.SelectedItem, Common_Objects.KBCategory).CategoryName & " - " & CType(cboItems.SelectedItem, Common_Objects.KBItem).ItemName & " (" & curViolation.ViolationNumber & ")"
                                .PostingCode = curClient.CompliancePostingCode
                                .PostingDate = Today
                                .Source = CaliberData.GeneralLedgerEntry.GLSources.Standard
                            End With
                            ' On a failed post, answering No returns from the whole method.
                            ' Answering Yes drops the fine and Exit Try jumps past this block, so
                            ' fines are reloaded and the letter step still runs.
                            If trnProc.PostAR(Globals.DT, 0, sError, False) = False Then
                                If MsgBox("Posting the Fine to AR failed. " & vbCrLf & vbCrLf &
                                          "The error message is:  " & sError & vbCrLf & vbCrLf &
                                          "Do you want to continue with the notification process?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Transaction Failed") = MsgBoxResult.No Then Return
                                fine = Nothing
                                Exit Try
                            End If
                            fine.Amount = FineAmount
                            ' The fine is linked to the AR transaction through the ID read after
                            ' posting.
                            fine.ARTransID = art.ID
                            fine.Author = gUsr.DisplayFL
                            fine.FineDate = Today
                            fine.ViolationID = curViolation.ViolationID
                            ' A failed fine save drops the fine without a message and continues
                            ' like a failed post, with no fine action recorded.
                            If Not fine.Save(Globals.DT, sError) Then
                                fine = Nothing
                                Exit Try
                            End If

                            ' Inserting at index 0 puts the newest fine and action at the head of
                            ' their lists.
                            curViolation.Fines.Insert(0, fine)
                            act.Action = "Assessed fine in the amount of:  " & FormatCurrency(FineAmount) & " (manual)."
                            act.ActionDate = Now
                            act.ManualNextActionDate = frm.FollowUpDate
                            act.ActionType = Enums.ViolationActions.FineAssessedManually
                            act.Author = gUsr.DisplayFL
                            act.Printed = False
                            act.RefType = Enums.ViolationActionReferenceTypes.FineAmount
                            act.RefID = fine.FineID
                            act.Source = Common_Objects.Violation.ViolationSources.User
                            act.StageID = 0

                            ' The template is recorded on the fine action only when a letter was
                            ' also requested.
                            If frm.SendLetter And frm.SelectedTemplate IsNot Nothing Then
                                act.TemplateID = frm.SelectedTemplate.TemplateID
                                act.TemplateName = frm.SelectedTemplate.Name
                            Else
                                act.TemplateID = 0
                                act.TemplateName = ""
                            End If

                            act.ViolationID = curViolation.ViolationID
                            curViolation.Actions.Insert(0, act)

                            ' Saving here persists the fine action before any letter step, so
                            ' later failures do not undo it.
                            Me.SaveViolation(False)
                        Catch ex As Exception
                            ' Any exception while building or saving the fine shows this message
                            ' and returns, skipping LoadFines and the letter.
                            MsgBox("Recording the Fine failed. " & vbCrLf & vbCrLf &
                                   "The error message is:  " & ex.Message, MsgBoxStyle.Exclamation, "Fine Not Recorded")
                            Return
                        End Try

                    End If
                    ' Runs after the blocked-settings path as well as the fine path, refreshing
                    ' the fines shown.
                    LoadFines()

                End If
                ' The letter step does not depend on whether a fine was posted.
                If frm.SendLetter And frm.SelectedTemplate IsNot Nothing Then

                    ' A fresh instance keeps the fine action already inserted in the list from
                    ' being overwritten.
                    act = New Common_Objects.ViolationAction()
                    act.Action = "Ready to send '" & frm.SelectedTemplate.Name & "' letter (manual)."
                    act.ActionDate = Now
                    act.ManualNextActionDate = frm.FollowUpDate
                    act.ActionType = Enums.ViolationActions.ReadyToPrintLetter
                    act.Author = gUsr.DisplayFL
                    act.Printed = False
                    ' The print box marks the letter as pending; it is cleared only once a send is
                    ' recorded.
                    chkPrint.Checked = True
                    If fine IsNot Nothing Then
                        act.RefType = Enums.ViolationActionReferenceTypes.FineAmount
                        act.RefID = fine.FineID
                    Else
                        act.RefType = Enums.ViolationActionReferenceTypes.None
                        act.RefID = 0
                    End If
                    act.Source = Common_Objects.Violation.ViolationSources.User
                    act.StageID = 0
                    act.TemplateID = frm.SelectedTemplate.TemplateID
                    act.TemplateName = frm.SelectedTemplate.Name

                    act.ViolationID = curViolation.ViolationID
                    ' The pending amount is noted whenever the amount is positive, even if no fine
                    ' was posted, e.g. 25.5 gives "[PendingFineAmount]=25.5".
                    If FineAmount > 0 Then act.ExtendedProperties = "[PendingFineAmount]=" & FineAmount Else act.ExtendedProperties = ""

                    curViolation.Actions.Insert(0, act)
                    Me.SaveViolation(False)
                    Me.LoadActions()
                    ' Recomputes the last notification date; bLastNotificationExists then decides
                    ' whether the label shows the picker's date or "Now".
                    LastNotificationDate = GetLastNotificationDateAndSetNextAction()
                    If bLastNotificationExists Then
                        lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                    Else
                        lblFollowUpDate.Text = "Now"
                    End If
                    If MsgBox("Do you want to send this letter now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Print Letter") = MsgBoxResult.Yes Then
                        Dim PDocIDList As New System.Collections.ArrayList
                        Dim bDelivered As Boolean = False
                        Dim bSendingMethodEmail As Boolean = False
                        ' Either a true result or bDelivered counts as a successful send, so a
                        ' delivery that reports a print failure is still recorded.
                        Dim bPrintOk As Boolean = PrintThisViolation(act, False, False, bSendingMethodEmail, PDocIDList, bDelivered, True)

                        If bPrintOk OrElse bDelivered Then

                            act = New Common_Objects.ViolationAction()
                            act.Action = String.Format("Sent '{0}' letter.", frm.SelectedTemplate.Name)
                            act.ActionDate = Now
                            ' This action's follow-up date comes from the dialog's date picker,
                            ' whereas the pending action used FollowUpDate.
                            act.ManualNextActionDate = frm.dpFollowUp.Value
                            act.ActionType = Enums.ViolationActions.PrintedLetter
                            act.Author = gUsr.DisplayFL
                            act.Printed = True
                            act.RefType = Enums.ViolationActionReferenceTypes.None
                            act.RefID = 0
                            act.Source = Common_Objects.Violation.ViolationSources.User
                            act.StageID = 0
                            act.TemplateID = frm.SelectedTemplate.TemplateID
                            act.TemplateName = frm.SelectedTemplate.Name
                            act.ViolationID = curViolation.ViolationID

                            'PDocID is now deprecated. Set value for pre-migrated code to ensure standard communication is the same as the new process.
                            If bUseNewProcess Then
                                ' With the new process, every document ID collected during sending
                                ' is copied onto the action; otherwise only the single PDocID is
                                ' set to 0.
                                act.PDocIDList = New ArrayList
                                If PDocIDList IsNot Nothing AndAlso PDocIDList.Count > 0 Then
                                    For Each PDID As Integer In PDocIDList
                                        act.PDocIDList.Add(PDID)
                                    Next
                                End If
                            Else
                                act.PDocID = 0
                            End If

                            curViolation.Actions.Insert(0, act)
                            chkPrint.Checked = False
                            Me.SaveViolation(False)
                            Me.LoadActions()
                            LastNotificationDate = GetLastNotificationDateAndSetNextAction()
                            If bLastNotificationExists Then
                                lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                            Else
                                lblFollowUpDate.Text = "Now"
                            End If
                            ' The log entry carries the document count and both flags, to compare
                            ' with the failure warning below.
                            _logger.ForContext("MethodName", "ManualFollowUpSendLetter").Information("Recorded PrintedLetter ViolationAction (manual) for ViolationID {ViolationID} with {PDocCount} PDoc link(s). bPrintOk={PrintOk}, bDelivered={Delivered}.", curViolation.ViolationID, PDocIDList.Count, bPrintOk, bDelivered)


                        Else
                            ' On failure, no PrintedLetter action is recorded: the
                            ' ReadyToPrintLetter action stays and the print box stays checked.
                            _logger.ForContext("MethodName", "ManualFollowUpSendLetter").Warning("Violation letter (manual send now) for ViolationID {ViolationID} was not recorded. bPrintOk={PrintOk}, bDelivered={Delivered}, PDocCount={PDocCount}.", curViolation.ViolationID, bPrintOk, bDelivered, PDocIDList.Count)
                        End If

                    End If
                End If

            End If
        Catch ex As Exception
            ' The fault is logged and rethrown unchanged, so callers still see the original
            ' exception.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

#End Region

#Region "E1.x - GUI Events, overrides, delegates."

    ''' <summary>
    ''' Sets a Cancel result, then closes and disposes the form; nothing on the violation is saved
    ''' here.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Logs a user status change as a violation action and keeps the closed date in step with the
    ''' chosen status.
    ''' </summary>
    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedIndexChanged
        'Journaled.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Visibility is refreshed on every index change, including changes made while the form
            ' is loading.
            Me.UpdateMonitoredReasonVisibility()

            ' An action is recorded only after loading, when the index really differs from the
            ' stored status and both category and item are selected. Plain And evaluates every
            ' operand, so curViolation must exist.
            If Not bIsLoading And curViolation.Status <> cboStatus.SelectedIndex And cboCategories.SelectedItem IsNot Nothing And cboItems.SelectedItem IsNot Nothing Then
                Dim act As New Common_Objects.ViolationAction
                ' Choose is one-based, hence the +1: index 0 is Open, 1 Closed, 2 Monitored. A
                ' stored status of 0 changed to index 2 reads "Status was changed from 'Open' to
                ' 'Monitored'."
                act.Action = "Status was changed from " & Choose(curViolation.Status + 1, "'Open'", "'Closed'", "'Monitored'") & " to " & Choose(cboStatus.SelectedIndex + 1, "'Open'", "'Closed'", "'Monitored'") & "."
                act.ActionDate = Now
                act.ActionType = Enums.ViolationActions.StatusChanged
                act.Author = gUsr.DisplayFL
                act.Printed = False
                act.RefType = Enums.ViolationActionReferenceTypes.None
                act.RefID = 0
                act.Source = Common_Objects.Violation.ViolationSources.User
                act.StageID = 0
                act.TemplateID = 0
                act.TemplateName = ""
                act.ViolationID = curViolation.ViolationID
                ' Only index 1 (Closed) stamps today as the closed date; any other status resets
                ' it through dNull.
                If cboStatus.SelectedIndex = 1 Then
                    curViolation.ClosedDate = Today
                Else
                    curViolation.ClosedDate = xNullFunctions.dNull()
                End If
                curViolation.Actions.Insert(0, act)
                Me.SaveViolation(False)
                Me.LoadActions()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub
#End Region

End Class
