' Handles two events on the violation form: taking the next action picked in cboNextActions, and
' changing the next follow-up date. The action handler saves a new violation, optionally takes a
' history-mode date, and may assess a fine by posting an AR transaction through a
' TransactionProcess. It then records each step as a ViolationAction at the front of
' curViolation.Actions, saves through SaveViolation, refreshes the lists, and can print the
' letter. Both handlers share form state such as curViolation, bIsLoading and
' bLastNotificationExists. Both pair MethodTimeLogger Enter, Fault and Log calls around a
' stopwatch.
Imports System.Reflection
Imports Caliber.Base
Imports AlmeVo.Enums
Imports Serilog
Imports DevExpress.XtraEditors.Controls
Imports Caliber.Application.Logging

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Misc Form Level Variable Declarations "

#End Region


    '#Region " Form Events "
    Private Sub btnActionNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActionNow.Click
        ' Entry is logged with sender and event args under the viewer's category string; the Catch
        ' block logs a Fault and the Finally block logs the timing under the same category.
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        ' Times the whole handler, including every modal dialog it opens; the Finally block still
        ' logs it when an Exit Sub leaves early.
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' A violation with ID 0 is saved before anything else, because the fine and every
            ' action built below copy curViolation.ViolationID. This save happens even if the user
            ' then backs out.
            If curViolation.ViolationID = 0 Then
                SaveViolation(False)
            End If
            ' Passed to Fine.Save and PostAR; when PostAR reports failure, its text is shown to
            ' the user in the prompt.
            Dim sMsg As String = ""

            ' Defaults to today at midnight. History mode can replace it with a chosen day plus
            ' the current time. It becomes the AR posting date, the fine date and the date part of
            ' every action recorded here.
            Dim dtQ As Date = Microsoft.VisualBasic.DateAndTime.Today

            'Notes.    
            Dim dtNs As DateTime = Microsoft.VisualBasic.DateAndTime.Now

            'Miscellaneous.
            Dim va As Common_Objects.ViolationAction
            ' va is reused for several action records in turn; vas is the selected next action and
            ' supplies stage, template and fine settings.
            Dim vas As Common_Objects.ViolationActionShort

            'First, check to make sure we have a selected next action.
            If cboNextActions.SelectedItem Is Nothing Then
                ' With nothing selected, the handler leaves without recording anything and skips
                ' the follow-up date refresh at the end.
                Exit Sub
            End If

            'Only take the action if the selected item is a violation action short object.
            If TypeOf cboNextActions.SelectedItem Is Common_Objects.ViolationActionShort Then

                'Is the current next action past due?
                If Not bIsPastDue And bLastNotificationExists Then
                    'It's not past due...tell them.
                    If MsgBox("This next action is not past due.  Do you want to take this action anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Not Past Due") = MsgBoxResult.No Then
                        'Nope, user doesn't want to take this action, get out.
                        Exit Sub
                    End If
                End If

                'Check if History Mode is enabled
                If chkHistoryMode.Checked Then
                    ' The Using block disposes the date dialog. If the user cancels it, dtQ stays
                    ' today and the action still goes ahead.
                    Using frm As New SharedObjects.frmSelectDate("Please enter the date for this action:")
                        ' Only an OK result replaces dtQ; the chosen day keeps the current hour,
                        ' minute and second.
                        If frm.ShowDialog() = DialogResult.OK Then
                            'User selected a date.  We need to do some validation:
                            dtQ = New Date(frm.SelectedDate.Year, frm.SelectedDate.Month, frm.SelectedDate.Day, Microsoft.VisualBasic.DateAndTime.Now.Hour, Microsoft.VisualBasic.DateAndTime.Now.Minute, Microsoft.VisualBasic.DateAndTime.Now.Second)

                            'Is the action date supposed to be earlier than the current inspection date?
                            If dtQ < New Date(dpViolationDate.Value.Year, dpViolationDate.Value.Month, dpViolationDate.Value.Day) Then
                                'Yep...don't allow the save...display a message.
                                MsgBox("You cannot set an action date earlier than the violation inspection date. Either backdate the inspection date or select an action date that is after the current inspection date.", MsgBoxStyle.Exclamation, "Invalid Action Date")
                                ' dtQ carries the time of day while the inspection date is cut to
                                ' midnight, so the same day passes. For example, an inspection on
                                ' 3/10 allows 3/10 14:05 but rejects 3/9.
                                Exit Sub
                            End If
                        End If
                    End Using
                End If

                '******************************************************************************
                '**** FINE ASSESSMENT SECTION *************************************************
                '**** You have the opportunity to assess a fine to this individual's AR account
                '**** when they are sent a notification letter per this stage.
                '******************************************************************************
                Dim f As Common_Objects.Fine = Nothing
                ' This instance is used only for the fine or dismissed-fine record; a fresh one is
                ' created later for the ready-to-send action.
                va = New Common_Objects.ViolationAction
                ' The cast is guarded by the TypeOf test above.
                vas = CType(cboNextActions.SelectedItem, Common_Objects.ViolationActionShort)
                ' Stays Nothing unless AR posting is attempted; the fine's ARTransID is taken from
                ' it.
                Dim arTrans As Common_Objects.ARTransaction = Nothing
                ' Created only on the AR posting path.
                Dim tProcess As Common_Objects.TransactionProcess = Nothing

                ' Cleared when the user declines to post, when posting throws, or when the user
                ' declines a fine action without AR. While it is True, a Fine record is created.
                Dim bAssessFine As Boolean = True
                ' Turns False when the client's settings cannot support AR posting and the user
                ' chooses to continue anyway.
                Dim bIsTransactionAccountSet As Boolean = True

                'Flag that there was either an Approve or Dismiss of fine action being taken.
                Dim bFineApprovedOrDismissed As Boolean = False

                ' Loaded in full because its compliance posting code, transaction account and cost
                ' center drive the checks below.
                Dim curClient As Common_Objects.Client

                'Determine if the violation letter is meant to assess a fine
                'and if it's meant to also set the group to 'pending'.
                'If the assess fine property is set, we must assess a fine when 
                '  this action is taken.
                curClient = CType(Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, curViolation.ClientID), Common_Objects.Client)

                'the assess fine field only theoretically exists on the KBViolationStage object.
                'It's trapped in the Action object (rather than the stage so that you could set
                'up multiple notices, but only have the 1st one post the fine).
                If vas.AssessFine And AlmeVo.xNullFunctions.decNull(vas.FineAmount, 0, True, Nothing) > 0 Then
                    'We should try to assess a fine.
                    'Does this client have the necessary Compliance Posting Code or Compliance Transaction
                    '  Account to successfully post the AR transaction?  If not, warn the user.
                    If (curClient.CompliancePostingCodeID = 0 Or curClient.ComplianceTransactionAccountID = 0) And Not Globals.gCaliberExpress Then
                        'This client is not set up properly for fine assessment.

                        If MsgBox("A fine is set to be assessed for this action, but because of improper client settings, the fine cannot be assessed.  This is because either the Compliance Posting Code or the Compliance Transaction Account (or both) have not been set in the Client Info toolbox.  " & vbCrLf & vbCrLf & "Do you wish to continue with this notification process anyway?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Unable to Assess Fine") = MsgBoxResult.No Then
                            'Get out!
                            Exit Sub
                        Else
                            'Continue without priniting...
                            bIsTransactionAccountSet = False
                        End If

                    End If

                    ' Cost-center checks run only when the accounts are set and the client forces
                    ' cost centers. A ComplianceCostCenterID of -1 means the group's cost center
                    ' is used, and any other value at or below 0 means none is configured. Each
                    ' failing case offers Exit or continuing without an AR post.
                    If bIsTransactionAccountSet AndAlso SharedObjects.Globals.CCSettings.ForceCostCenters(curClient.ClientID) Then
                        'Cost centers are used.
                        If curClient.ComplianceCostCenterID = -1 Then
                            'Using group cost center
                            If Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, curViolation.GroupID).CostCenterID <= 0 Then
                                'Compliance CostCenter setting is configured for using group's cost center and it's blank at the group level.
                                'Show error
                                If MsgBox("A fine is set to be assessed for this action, but because of improper client settings, the fine cannot be assessed.  This is because the Compliance Cost Center  is specified to use the group cost center and this group has no cost center configured.  This client requires the use of Cost Centers.  " & vbCrLf & vbCrLf & "Do you wish to continue with this notification process anyway?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Unable to Assess Fine") = MsgBoxResult.No Then 'Exit
                                    'Get out!
                                    Exit Sub
                                Else
                                    'Continue without AR post
                                    bIsTransactionAccountSet = False
                                End If
                            End If
                        ElseIf curClient.ComplianceCostCenterID <= 0 Then
                            'NoCost center defined.  
                            If MsgBox("A fine is set to be assessed for this action, but because of improper client settings, the fine cannot be assessed.  This is because the Compliance Cost Center has not been configured and this client requires the use of Cost Centers.  " & vbCrLf & vbCrLf & "Do you wish to continue with this notification process anyway?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Unable to Assess Fine") = MsgBoxResult.No Then 'Exit
                                'Get out!
                                Exit Sub
                            Else
                                'Continue without AR post
                                bIsTransactionAccountSet = False
                            End If
                        End If
                    End If

                    '******************************************************************************
                    '**** AR POSTING SECTION *****************************************************
                    '******************************************************************************
                    If Not Globals.gCaliberExpress Then

                        ' Reached only outside Express mode. In Express mode this whole block is
                        ' skipped, bAssessFine stays True, and a Fine is recorded with ARTransID
                        ' 0.
                        If bIsTransactionAccountSet Then
                            ' The transaction is filled in before the user is asked, so its amount
                            ' can be shown in the confirmation prompt.
                            arTrans = New Common_Objects.ARTransaction
                            ' The process is built with the cost center that the compliance
                            ' posting code resolves for the current group.
                            tProcess = New Common_Objects.TransactionProcess(curClient.CompliancePostingCode.CostCenterIDByGroup(curGroup.ID))

                            ' Any exception while building or posting is caught here. It shows a
                            ' message, sets bAssessFine False, and the handler then goes on to the
                            ' ready-to-send action.
                            Try
                                With arTrans
                                    ' The AR basis is looked up for this client.
                                    .ARBasis = SharedObjects.Globals.GetClientARBasis(curClient.ClientID)
                                    .Amount = CDec(vas.FineAmount)
                                    .BatchID = 0
                                    .ClientID = curClient.ClientID
                                    ' Same -1 rule as the check above: take the group's cost
                                    ' center instead of the client's.
                                    If curClient.ComplianceCostCenterID = -1 Then
                                        .CCID = curGroup.CostCenterID
                                        .CostCenterID = curGroup.CostCenterID
                                    Else
                                        .CCID = curClient.ComplianceCostCenterID
                                        .CostCenterID = curClient.ComplianceCostCenterID
                                    End If
                                    .PostingCode = curClient.CompliancePostingCode
                                    .PostingCodeID = curClient.CompliancePostingCodeID
                                    ' Builds text such as "Category - Item (ViolationNumber)" from
                                    ' the selected category, the selected item and the violation
                                    ' number.
                                    .Description = String.Format("{0} - {1} ({2})", CType(cboCategories.SelectedItem, Common_Objects.KBCategory).CategoryName, CType(cboItems.SelectedItem, Common_Objects.KBItem).ItemName, curViolation.ViolationNumber)
                                    .PostingDate = dtQ
                                    .RefNumber = ""
                                    ' Marks the transaction as coming from the bulk module.
                                    .Source = AlmeVo.Enums.TransactionSources.BulkModule
                                    .SplitLinkID = 0
                                    .TAcctID = curClient.ComplianceTransactionAccountID
                                    ' Links the charge to the unit account held by the form.
                                    .UnitAccountID = curUnitAccountID
                                    ' Starts the transaction with no applied payments.
                                    .AppliedPayments.Clear()
                                End With

                                ' Shows the amount as currency with a blank line before the
                                ' question. Answering No leads to the dismissed-fine record below.
                                If MsgBox(String.Format("A fine in the amount of {0} is to be posted to this owner's account. {1}{1}Do you wish to post this fine?", Functions.FormatCurrency(arTrans.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), vbCrLf), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Post Fine to Owner Account") = MsgBoxResult.Yes Then
                                    'Assess the fine to the owner's account now.
                                    With tProcess
                                        ' The process carries the same transaction, amount, date
                                        ' and description format as arTrans.
                                        .ARTransactions.Add(arTrans)
                                        .Amount = CDec(vas.FineAmount)
                                        .Description = CType(cboCategories.SelectedItem, Common_Objects.KBCategory).CategoryName & " - " & CType(cboItems.SelectedItem, Common_Objects.KBItem).ItemName & " (" & curViolation.ViolationNumber & ")"
                                        .PostingCode = curClient.CompliancePostingCode
                                        .PostingDate = dtQ
                                        ' No general ledger source is given for this posting.
                                        .Source = CaliberData.GeneralLedgerEntry.GLSources.None
                                    End With

                                    ' If PostAR returns False, the user can stop (Exit Sub) or
                                    ' continue. Continuing keeps bAssessFine True, so a Fine is
                                    ' still created and linked to arTrans.
                                    If Not tProcess.PostAR(Globals.DT, 0, sMsg, False) Then
                                        If MsgBox(String.Format("Posting the Fine to AR failed. {0}{0}The error message is:  {1}{0}{0}Do you want to continue with the notification process?", vbCrLf, sMsg), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Transaction Failed") = MsgBoxResult.No Then
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    'User doesn't want to post to AR.
                                    'They don't want to post the fine...then we shouldn't create a fine action.
                                    bFineApprovedOrDismissed = True
                                    ' No Fine is created; instead the flag set just above makes
                                    ' the code record a "Dismissed fine" action.
                                    bAssessFine = False
                                End If
                            Catch ex As Exception
                                ' An exception records neither a fine nor a dismissed-fine action,
                                ' because bFineApprovedOrDismissed stays False.
                                MsgBox(String.Format("Posting the Fine to AR failed. {0}{0}The error message is:  {1}", vbCrLf, ex.Message), MsgBoxStyle.Exclamation, "Transaction Failed")
                                ' Skips creating a fine after a failed attempt.
                                bAssessFine = False
                            End Try
                        Else
                            'Ask user if they want to create an action regarding the assessment of a fine, despite
                            'the inability to post it to AR.
                            If MsgBox("Do you wish to create an action that indicates a fine was assessed (even though this process doesn't actually assess the fine to the owner's account)?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Create Fine Action") = MsgBoxResult.No Then
                                ' Declining here records nothing about the fine: no Fine and no
                                ' dismissed action.
                                bAssessFine = False
                            End If
                        End If
                    End If

                    ' True here means posting was accepted (or its failure was accepted), a fine
                    ' action without AR was approved, or Express mode skipped posting.
                    If bAssessFine Then
                        'Assess the fine to the violation
                        f = New Common_Objects.Fine
                        With f
                            ' The amount comes from the stage action, not from the AR transaction.
                            .Amount = CDec(vas.FineAmount)

                            ' Links the fine to the AR transaction when one was built.
                            If Not arTrans Is Nothing Then
                                .ARTransID = arTrans.ID
                            Else
                                ' 0 marks a fine with no AR transaction.
                                .ARTransID = 0
                            End If

                            ' Records the current user's display name as author, as every action
                            ' in this file does.
                            .Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                            .FineDate = dtQ
                            .ViolationID = curViolation.ViolationID

                            ' The fine is saved before its FineID is copied into the action
                            ' records below.
                            .Save(Globals.DT, sMsg)
                            ' Inserted at index 0, as every record in this file is, so the newest
                            ' entry comes first.
                            curViolation.Fines.Insert(0, f)
                        End With

                        'Insert a new violation action detailing out the fine involved.
                        With va
                            ' Records the assessed amount as currency in the action text.
                            .Action = String.Format("Assessed fine in the amount of:  {0}.", Functions.FormatCurrency(vas.FineAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                            ' Lets pending UI messages be processed while the action is built.
                            System.Windows.Forms.Application.DoEvents()
                            ' The date part comes from dtQ and the time part from the current
                            ' clock, joined as text.
                            .ActionDate = dtQ.ToShortDateString & " " & Microsoft.VisualBasic.DateAndTime.Now.ToShortTimeString
                            .ActionType = ViolationActions.TakeFineAction
                            .Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                            .Printed = False
                            .RefType = ViolationActionReferenceTypes.Fine
                            ' Ties this action to the Fine just saved.
                            .RefID = f.FineID
                            .Source = Common_Objects.Violation.ViolationSources.NotificationModule
                            .StageID = vas.StageID
                            .TemplateID = vas.TemplateID
                            .TemplateName = vas.TemplateName
                            .ViolationID = curViolation.ViolationID
                            curViolation.Actions.Insert(0, va)
                        End With
                        ' Persists the fine action; LoadFines then refreshes the fines display
                        ' with the new fine.
                        SaveViolation(0)
                        LoadFines()
                    ElseIf bFineApprovedOrDismissed Then
                        'A Fine dismissed action will only be created if the fine was previously approved so that 
                        'this action details the dismissal of the fine which was approved. Previously un-acted fines will be dismissed 
                        'without any note of them having been dismissed in order to avoid unnecessary clutter.
                        'Insert an action to document that the fine was dismissed.
                        va.Action = String.Format("Dismissed fine in the amount of: {0}.", Functions.FormatCurrency(vas.FineAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                        System.Windows.Forms.Application.DoEvents()
                        va.ActionDate = dtQ.ToShortDateString & " " & Microsoft.VisualBasic.DateAndTime.Now.ToShortTimeString
                        va.ActionType = ViolationActions.TakeFineAction
                        va.Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                        va.Printed = False
                        va.RefType = ViolationActionReferenceTypes.Fine
                        ' No Fine record exists for a dismissed fine, so nothing is referenced.
                        va.RefID = 0
                        va.Source = Common_Objects.Violation.ViolationSources.NotificationModule
                        va.StageID = vas.StageID
                        va.TemplateID = vas.TemplateID
                        va.TemplateName = vas.TemplateName
                        va.ViolationID = curViolation.ViolationID
                        curViolation.Actions.Insert(0, va)
                        ' Saved now; the action list is reloaded after the ready-to-send action
                        ' below.
                        SaveViolation(0)
                    End If
                End If

                '******************************************************************************
                '******************************************************************************

                'Take the next action.
                va = New Common_Objects.ViolationAction
                ' Recorded for every selected ViolationActionShort, whatever happened to the fine.
                With va
                    .Action = String.Concat("Ready to send '", vas.TemplateName, "' letter.")
                    System.Windows.Forms.Application.DoEvents()
                    ' dtQ's day with the current time; in history mode dtQ already carries the
                    ' current time, so the result matches it.
                    .ActionDate = New Date(dtQ.Year, dtQ.Month, dtQ.Day, Microsoft.VisualBasic.DateAndTime.Now.Hour, Microsoft.VisualBasic.DateAndTime.Now.Minute, Microsoft.VisualBasic.DateAndTime.Now.Second)
                    ' Marks the letter as ready to send.
                    .ActionType = ViolationActions.RedyToSendLetter
                    .Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                    .Printed = False

                    ' Ticked while the letter is pending; it is cleared again only after a
                    ' successful send below.
                    chkPrint.Checked = True

                    ' References the fine created in this click, if any.
                    If Not f Is Nothing Then
                        .RefType = ViolationActionReferenceTypes.Fine
                        .RefID = f.FineID
                    Else
                        .RefType = ViolationActionReferenceTypes.None
                        .RefID = 0
                    End If

                    .Source = Common_Objects.Violation.ViolationSources.NotificationModule
                    .StageID = vas.StageID
                    .TemplateID = vas.TemplateID
                    .TemplateName = vas.TemplateName
                    .ViolationID = curViolation.ViolationID

                    ' Put at the front of the list like the other actions.
                    curViolation.Actions.Insert(0, va)
                End With
                ' Saved before the action list is reloaded, so the list includes the new entry.
                SaveViolation(0)
                LoadActions()

                ' The next-action choices are reloaded only when escalating fines apply and a fine
                ' was just created.
                If bHasEscalatingFines And Not f Is Nothing Then
                    LoadNextActions()
                End If

                ' Refreshed after the new action so the follow-up label below is set from the
                ' latest state.
                LastNotificationDate = Me.GetLastNotificationDateAndSetNextAction

                ' Shows the next follow-up date, or "Now" when there is no earlier notification.
                If bLastNotificationExists Then
                    lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                Else
                    lblFollowUpDate.Text = "Now"
                End If

                ' Declining leaves the ready-to-send action as the only record of this step.
                If MsgBox("Do you want to send this letter now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Print Letter") = MsgBoxResult.Yes Then

                    Dim bPrintLetter As Boolean = True
                    ' Under a delinquency hold, nothing is printed; a hold action is recorded and
                    ' marked Printed.
                    If curViolation.DoNotSendViolationLetter Then
                        bPrintLetter = False
                        MsgBox("The owner of this Violation is currently in a delinquency stage that prohibits Violation/Compliance Letters from being sent, this process cannot be completed.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                        ' A new record, so the ready-to-send action already in the list is left
                        ' unchanged.
                        va = New Common_Objects.ViolationAction
                        With va
                            .Action = String.Concat("Unable to generate '", vas.TemplateName, "' letter, due to a delinquency hold.")
                            .ActionDate = New Date(dtQ.Year, dtQ.Month, dtQ.Day, Microsoft.VisualBasic.DateAndTime.Now.Hour, Microsoft.VisualBasic.DateAndTime.Now.Minute, Microsoft.VisualBasic.DateAndTime.Now.Second)
                            .ActionType = ViolationActions.DelinquencyHoldEncountered
                            .Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                            .Printed = True
                            .RefType = ViolationActionReferenceTypes.None
                            .RefID = 0
                            .Source = Common_Objects.Violation.ViolationSources.NotificationModule
                            .StageID = vas.StageID
                            .TemplateID = vas.TemplateID
                            .TemplateName = vas.TemplateName
                            .ViolationID = curViolation.ViolationID
                            curViolation.Actions.Insert(0, va)
                        End With
                        SaveViolation(0)
                        LoadActions()
                    End If

                    ' log all the PDoc IDs of the printed letter
                    Dim pdocIDList = New ArrayList()
                    ' This flag and pdocIDList are handed to PrintThisViolation and read after it
                    ' returns.
                    Dim deliverySuccess = False
                    If bPrintLetter Then
                        ' Prepare to capture PrintProcess diagnostics.
                        Dim bPrintCountOk As Boolean = False
                        ' va is still the ready-to-send action at this point, because this branch
                        ' runs only when there was no hold.
                        Dim bPrintOk As Boolean = PrintThisViolation(va, False, False, bPrintCountOk, pdocIDList, deliverySuccess, True)
                        ' A "Sent" action is recorded if printing reports success or delivery is
                        ' known to have worked; otherwise only a warning is logged.
                        If bPrintOk OrElse deliverySuccess Then
                            ' Only log "printed" when PrintProcess returned True OR we know delivery reached the output folder.
                            va = New Common_Objects.ViolationAction
                            With va
                                .Action = String.Concat("Sent '", vas.TemplateName, "' letter.")
                                .ActionDate = New Date(dtQ.Year, dtQ.Month, dtQ.Day, Microsoft.VisualBasic.DateAndTime.Now.Hour, Microsoft.VisualBasic.DateAndTime.Now.Minute, Microsoft.VisualBasic.DateAndTime.Now.Second)
                                .ActionType = ViolationActions.PrintedLetter
                                .Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                                .Printed = True
                                .RefType = ViolationActionReferenceTypes.None
                                .RefID = 0
                                .Source = Common_Objects.Violation.ViolationSources.NotificationModule
                                .StageID = vas.StageID
                                .TemplateID = vas.TemplateID
                                .TemplateName = vas.TemplateName
                                .ViolationID = curViolation.ViolationID
                                ' Under the new process, each returned PDoc ID is copied into the
                                ' action's own list; otherwise PDocID is set to 0.
                                If bUseNewProcess Then
                                    .PDocIDList = New ArrayList()
                                    If pdocIDList IsNot Nothing AndAlso pdocIDList.Count > 0 Then
                                        ' Each element is converted to Integer as it is read from
                                        ' the ArrayList.
                                        For Each i As Integer In pdocIDList
                                            .PDocIDList.Add(i)
                                        Next
                                    End If
                                Else
                                    .PDocID = 0
                                End If

                                curViolation.Actions.Insert(0, va)
                            End With

                            SaveViolation(0)
                            LoadActions()
                            ' Refreshed again so the follow-up label accounts for the Sent action.
                            LastNotificationDate = Me.GetLastNotificationDateAndSetNextAction

                            If bLastNotificationExists Then
                                lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                            Else
                                lblFollowUpDate.Text = "Now"
                            End If

                            ' Clears the pending-print tick and saves that change too.
                            chkPrint.Checked = False
                            SaveViolation(0)

                            ' Log the capture - please note this requires the ViolationAction value to first be saved.
                            _logger.ForContext("MethodName", NameOf(btnActionNow_Click)).Information("Recorded PrintedLetter ViolationAction for ViolationID {ViolationID} with {PDocCount} PDoc link(s). bPrintOk={PrintOk}, bDelivered={Delivered}.",
                                curViolation.ViolationID,
                                pdocIDList.Count,
                                bPrintOk,
                                deliverySuccess)
                        Else
                            ' Nothing is recorded for a failed send; the warning logs the flags
                            ' and the PDoc count, and the ready-to-send action remains.
                            _logger.ForContext("MethodName", NameOf(btnActionNow_Click)).Warning("Violation letter (send now) for ViolationID {ViolationID} was not recorded. bPrintOk={PrintOk}, bDelivered={Delivered}, PDocCount={PDocCount}.",
                                curViolation.ViolationID,
                                bPrintOk,
                                deliverySuccess,
                                pdocIDList.Count)
                        End If
                    End If

                End If
            End If

            ' Also runs when the selected item was not a ViolationActionShort, but not after any
            ' Exit Sub. The picker is enabled only outside history mode, read-only mode and
            ' disposal.
            If Not chkHistoryMode.Checked AndAlso Not bReadOnly AndAlso Not mbDisposing Then
                'Ability to change next follow up date.
                dpNextFollowUpDate.Enabled = HasASendLetterAction()
            End If

        Catch ex As Exception
            ' Logs the exception against this method before it is rethrown.
            LoggingService.MethodTimeLogger.Fault(
                MethodBase.GetCurrentMethod(),
                ex)
            ' Rethrows without changing the original stack trace.
            Throw
        Finally
            ' Runs on every exit, including the Exit Sub paths, so each call logs its duration.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the follow-up date dropdown closes, whether or not the value changed.
    ''' </summary>
    Private Sub dpNextFollowUpDate_CloseUp(sender As Object, e As CloseUpEventArgs) Handles dpNextFollowUpDate.CloseUp

        ' Same entry, fault and timing logging as the action handler.
        LoggingService.MethodTimeLogger.Enter(
                MethodBase.GetCurrentMethod(),
                "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try


            ' The time part is dropped by going through the short date string; for example, 3/15
            ' 14:30 becomes 3/15 at midnight.
            Dim dtQ As Date = CDate(e.Value)
            Dim dtOnlyDate As Date = CDate(dtQ.ToShortDateString)

            ' Skipped while the form is loading and when the day equals the current next action
            ' date. For example, with 3/15 already set, picking 3/15 records nothing.
            If Not bIsLoading And Not dtOnlyDate = NextActionDate.ToShortDateString() Then

                'user updated the next action date, now create a violation action and add it to the violation level activities
                If dtOnlyDate < curViolation.ViolationDate.ToShortDateString() Then
                    ' Dates before the violation date are rejected; the violation date itself is
                    ' allowed.
                    MsgBox("You cannot set the next action date to a date before the violation date.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")

                    ' bIsLoading is raised while the picker and label are reset from stored data,
                    ' so handlers that check it, this one included, skip their work meanwhile.
                    bIsLoading = True
                    LastNotificationDate = Me.GetLastNotificationDateAndSetNextAction
                    If bLastNotificationExists Then
                        lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                    Else
                        lblFollowUpDate.Text = "Now"
                    End If
                    bIsLoading = False

                    ' Returns focus to the picker so the user can choose again.
                    dpNextFollowUpDate.Focus()
                    Exit Sub
                End If

                ' Recorded as its own action with no stage or template, because it is not tied to
                ' a letter.
                Dim Activity = New Common_Objects.ViolationAction
                Activity.Action = String.Format("Next action date was changed from {0} to {1}.", NextActionDate.ToShortDateString(), dtOnlyDate.ToShortDateString)
                ' Stamped with the moment of the change; the chosen date goes into RefDate.
                Activity.ActionDate = Microsoft.VisualBasic.DateAndTime.Now()
                Activity.ActionType = ViolationActions.NextFollowUpDateChanged
                Activity.Author = CType(SharedObjects.Globals.gUsr.DisplayFL, String)
                Activity.Printed = False
                Activity.RefType = ViolationActionReferenceTypes.None
                Activity.RefID = 0
                ' Holds the new follow-up date, without the time part.
                Activity.RefDate = dtOnlyDate
                Activity.Source = Common_Objects.Violation.ViolationSources.NotificationModule
                Activity.StageID = 0
                Activity.TemplateID = 0
                Activity.TemplateName = ""
                Activity.ViolationID = curViolation.ViolationID

                ' Inserted at the front, saved, and shown by reloading the action list.
                curViolation.Actions.Insert(0, Activity)
                SaveViolation(0)
                LoadActions()
            End If
        Catch ex As Exception
           ' Logs the exception before rethrowing it.
           LoggingService.MethodTimeLogger.Fault(
               MethodBase.GetCurrentMethod(),
               ex)
            ' Rethrows without changing the original stack trace.
            Throw
        Finally
            ' Stops the timer and logs the duration on every exit, including the validation Exit
            ' Sub.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
               MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                 "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    '#End Region

End Class
