' Sends a violation's pending notification letter from the violation form and manages the
' violation's hearings. The send button picks the pending ready-to-print action, or after
' confirmation a resend target, and hands it to PrintThisViolation. PrintThisViolation saves the
' violation, builds a single print job, and generates and transmits documents through a
' PrintEngine held in form fields. It returns document IDs and a delivery flag by reference. The
' send handler then records a sent action at the head of the violation's action list, saves and
' reloads, so the same action is no longer picked as pending. Hearing handlers open a hearing
' dialog, save or delete through the Hearing object, and rebuild the grid from
' curViolation.Hearings.
Imports System.Collections.Generic
Imports Common_Objects.Violation
Imports Common_Objects
Imports CaliberPrinting
Imports Serilog

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Records either a delinquency-hold entry or a sent/resent entry for the current violation. It
    ''' never prints when DoNotSendViolationLetter is set, and it writes a sent entry only when
    ''' PrintThisViolation reports a successful print or at least one successful delivery.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation.Send Letter",
                                              New Object() {sender, e}, True)
        ' The stopwatch, the catch that calls Fault and rethrows, and the Finally log form the
        ' timing wrapper that every method here repeats. Exceptions still reach the caller after
        ' being logged, and the elapsed time is logged on every exit, including early Returns.
        Dim sw = Stopwatch.StartNew()
        Try

            ' cVAction is the new history entry being recorded; rViolationAction is the action
            ' whose template is being sent.
            Dim cVAction As ViolationAction
            Dim rViolationAction As ViolationAction
            Dim bReprinted As Boolean

            '' Get the violation action if there is a violation action that needs to be printed
            rViolationAction = GetReadyToPrintViolationAction()

            If Not IsNothing(curViolation) Then
                ' The hold check runs before the pending-letter prompt, so a held owner gets the
                ' message even when nothing is pending. The refusal itself is then saved to the
                ' action history.
                If curViolation.DoNotSendViolationLetter Then
                    MsgBox("The owner of this Violation is currently in a delinquency stage that prohibits Violation/Compliance Letters from being sent, this process cannot be completed.", vbInformation, AlmeVo.Globals.gBrandName)

                    Try
                        ' We need to add violation action that the notification letter is not sent
                        cVAction = New ViolationAction
                        cVAction.Action = "Unable to generate violation letter, due to a delinquency hold."
                        cVAction.ActionDate = Now
                        cVAction.ActionType = AlmeVo.Enums.ViolationActions.LETTER_NOT_SENT_DELINQUENCY_HOLD
                        cVAction.Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                        cVAction.Printed = True
                        cVAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.PROS_CLIENT
                        cVAction.RefID = 0
                        cVAction.Source = ViolationSources.CALIBER
                        cVAction.ViolationID = curViolation.ViolationID
                        cVAction.TemplateName = ""
                        ' When a pending letter exists, its stage and template are copied so the
                        ' history names the specific letter that was blocked. Otherwise the
                        ' generic message and the empty template name stay.
                        If Not IsNothing(rViolationAction) Then
                            cVAction.StageID = rViolationAction.StageID
                            cVAction.TemplateID = rViolationAction.TemplateID
                            cVAction.TemplateName = rViolationAction.TemplateName
                            cVAction.Action = "Unable to generate '" & rViolationAction.TemplateName & "' letter, due to a delinquency hold."
                        End If
                        ' New entries go in at index 0, which keeps curViolation.Actions newest
                        ' first; GetReadyToPrintViolationAction depends on that order.
                        curViolation.Actions.Insert(0, cVAction)
                        SaveViolation(False)
                        LoadActions()
                    Catch ex As Exception

                    End Try
                    Return
                End If
            End If

            ' bReprinted starts False. It becomes True when the user chooses to resend here, or
            ' when PrintThisViolation sets it by reference because the template was already
            ' printed.
            bReprinted = False

            If IsNothing(rViolationAction) Then
                ' Declining the prompt ends the click with nothing recorded.
                If MsgBox("There is not a pending letter.  Do you want to resend the last notification letter?", vbQuestion Or vbYesNo, "Resend Previous Letter") = vbYes Then
                    ''Get the last 'Printed' ViolationAction
                    rViolationAction = GetLastPrintViolationAction()
                    ' GetLastPrintViolationAction searches the whole list for a ready-to-print
                    ' action without stopping at a sent entry, so Nothing here means the list
                    ' holds no such action at all.
                    If IsNothing(rViolationAction) Then
                        MsgBox("Unable to resend the last notification letter.  To resend a letter, try going to the Actions/Notifications tab and right-click on a sent letter for more options.", vbExclamation Or vbOKOnly, "Resend Letter Failed")
                        Return
                    End If
                    bReprinted = True
                Else
                    Return
                End If
            End If

            '''
            ''' Use the common method for sending notification letters (holds generic logic separate from form-specific logic such as Status assignments, refreshing UI)
            Dim pDocIDList As New ArrayList
            Dim success As Boolean
            Dim bStampedOnly As Boolean = False
            ' Labels and email are off. bReprinted and pDocIDList can come back changed by
            ' reference, and bStampedOnly receives PrintThisViolation's bDelivered flag.
            success = PrintThisViolation(rViolationAction, False, False, bReprinted, pDocIDList, bStampedOnly)

            ' Either flag is enough to record the letter. For example, a transmit that returns
            ' False while one document still has a successful result gives success False and
            ' bStampedOnly True, and the sent entry is still written.
            If success OrElse bStampedOnly Then
                'Print successful, so add a violation action
                cVAction = New ViolationAction()
                ' The resend wording follows bReprinted, which may have been set inside
                ' PrintThisViolation even when the user did not choose to resend.
                If bReprinted Then
                    cVAction.Action = String.Format("Resent '{0}' letter.", rViolationAction.TemplateName)
                Else
                    cVAction.Action = String.Format("Sent '{0}' letter.", rViolationAction.TemplateName)
                End If
                cVAction.ActionDate = Now
                ' An INVC_SENT entry at the head of the list makes the next
                ' GetReadyToPrintViolationAction stop there and return Nothing, so the same letter
                ' is not offered as pending again.
                cVAction.ActionType = AlmeVo.Enums.ViolationActions.INVC_SENT
                cVAction.Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                cVAction.Printed = True
                cVAction.RefType = rViolationAction.RefType
                cVAction.RefID = rViolationAction.RefID
                cVAction.Source = ViolationSources.CALIBER
                cVAction.StageID = rViolationAction.StageID
                cVAction.TemplateID = rViolationAction.TemplateID
                cVAction.TemplateName = rViolationAction.TemplateName
                cVAction.ViolationID = curViolation.ViolationID

                ' With bUseNewProcess, every collected document ID is copied into the entry's
                ' PDocIDList, which stays empty when none were collected. Otherwise only PDocID is
                ' set, to 0.
                If bUseNewProcess Then
                    cVAction.PDocIDList = New ArrayList()
                    If pDocIDList IsNot Nothing AndAlso pDocIDList.Count > 0 Then
                        For Each docId As Integer In pDocIDList
                            cVAction.PDocIDList.Add(docId)
                        Next
                    End If
                Else
                    cVAction.PDocID = 0
                End If
                curViolation.Actions.Insert(0, cVAction)
                SaveViolation(False)
                LoadActions()

                'Update the date display label
                LastNotificationDate = GetLastNotificationDateAndSetNextAction()
                ' Runs after GetLastNotificationDateAndSetNextAction, which is called only after
                ' the new entry is saved. The label shows the follow-up date picker's value when a
                ' last notification exists, and "Now" otherwise.
                If bLastNotificationExists Then
                    lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                Else
                    lblFollowUpDate.Text = "Now"
                End If
                chkPrint.Checked = False

                ' The PrintOk and Delivered message fields carry success and bStampedOnly
                ' respectively.
                _logger.ForContext("MethodName", "btnSend_Click").Information(
                        "Recorded {ActionType} ViolationAction for ViolationID {ViolationID} with {PDocCount} PDoc link(s). bPrintOk={PrintOk}, bDelivered={Delivered}.",
                        cVAction.ActionType,
                        curViolation.ViolationID,
                        pDocIDList.Count,
                        success,
                        bStampedOnly)
            Else
                ' Nothing is saved in this branch; the warning records both flags and how many
                ' document IDs were collected.
                _logger.ForContext("MethodName", "btnSend_Click").Warning(
                        "Violation letter for ViolationID {ViolationID} was not recorded. bPrintOk={PrintOk}, bDelivered={Delivered}, PDocCount={PDocCount}.",
                        curViolation.ViolationID,
                        success,
                        bStampedOnly,
                        pDocIDList.Count)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation.Send Letter")
        End Try
    End Sub

    ''' <returns>
    ''' True if print was successful.
    ''' False if there was not a hard copy printed or error when printing. 
    ''' 'bReprinted' is set to true if this was a reprint of a violation actions print job.
    ''' </returns>
    ''' <remarks>Also handles creating the PrintEngine and related threads, and displaying the Status window with the print documents.</remarks>
    Private Function PrintThisViolation(va As ViolationAction, PrintLabels As Boolean, bEmail As Boolean, ByRef bReprinted As Boolean, ByRef PDocIDList As ArrayList, ByRef bDelivered As Boolean, Optional forceSaveViolation As Boolean = True) As Boolean
        ' The violation is saved when forceSaveViolation is set, then Functions.PreviouslyPrinted
        ' is asked about this template and violation, which leads to either a fresh print or a
        ' reprint. A fresh print builds one job in pjItems, creates a new PrintEngine in cppe,
        ' starts the background worker and shows a modal status window. The return value reflects
        ' editing and transmitting, while bDelivered separately reflects whether any document
        ' result succeeded.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {va, PrintLabels, bEmail, bReprinted, PDocIDList, bDelivered, forceSaveViolation}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim cPrintJob As PrintLetterJobItem
            Dim sMsg As String = ""
            Dim bPrevPrinted As Boolean = False
            Dim success As Boolean = True
            ' bDelivered is cleared first so that every early Return reports no delivery.
            bDelivered = False
            ' btnSend_Click passes no value here, so the default True applies and a failed save
            ' stops the method before anything prints.
            If forceSaveViolation AndAlso Not SaveViolation(False) Then
                Return False
            End If

            'If the violation action has not already been printed, print it
            If Not (Functions.PreviouslyPrinted(va.TemplateID, curViolation.ViolationID, AlmeVo.Enums.ObjectTypes.VIOLATION, bPrevPrinted, True, Nothing, PDocIDList)) Then
                cPrintJob = New PrintLetterJobItem
                ' pjItems is cleared so the engine sees only this one job.
                pjItems.Clear()
                cPrintJob.JobItemType = AlmeVo.Enums.ObjectTypes.VIOLATION
                cPrintJob.ID = va.ViolationID
                cPrintJob.ActionID = va.ID
                cPrintJob.TemplateID = va.TemplateID
                cPrintJob.TemplateName = va.TemplateName
                ' The job carries the violation ID, the action ID and template, and the client and
                ' group currently loaded in the form.
                cPrintJob.ClientID = curClient.ClientID
                cPrintJob.GroupID = curGroup.ID
                pjItems.Add(cPrintJob)

                ' A fresh PrintEngine replaces any earlier one, so AnyDeliverySucceeded later
                ' reads only this send's documents.
                cppe = New PrintEngine
                bwPrepPrinting = New System.ComponentModel.BackgroundWorker
                bwPrepPrinting.RunWorkerAsync()
                fStatus = New Common_Objects.frmStatus("Preparing to send this violation.", True, False, False)
                ' ShowDialog blocks until the status window closes, so bPrintPrepSuccess and
                ' cppe.Documents are read only after preparation has finished.
                fStatus.ShowDialog()
                If bPrintPrepSuccess Then
                    If cppe.Documents.Count > 0 Then
                        ' Document IDs are gathered only after EditAndSaveDocuments succeeds and
                        ' before transmission, so they are still returned when transmitting fails.
                        If cppe.EditAndSaveDocuments(False, False, False) Then
                            ''Retrieve the PDocIDs within the method
                            If IsNothing(PDocIDList) Then
                                ' The caller's list may be Nothing. A new list is created so IDs
                                ' can be added, and the ByRef parameter hands it back.
                                PDocIDList = New ArrayList
                            End If
                            For Each epDoc As CaliberPrinting.PrintDocument In cppe.Documents
                                PDocIDList.Add(epDoc.DocumentID)
                            Next

                            ' A failed transmit only clears success. The method still goes on to
                            ' ShowResults and the delivery check.
                            If Not cppe.PrintAndTransmitDocuments(Globals.gMgmtCO.UseWordPrintDialog, Nothing, Nothing, True, Nothing) Then
                                success = False
                            End If
                        Else
                            success = False
                        End If
                        ' Results are shown whether or not editing or transmitting succeeded.
                        cppe.ShowResults("Send Notification Letter", "", False, False)
                    Else
                        ' Preparation succeeded but produced no documents; this counts as failure,
                        ' with bDelivered still False.
                        MsgBox("A letter was not generated for this violation.", vbOKOnly + vbExclamation, "No Letters Generated")
                        Return False
                    End If
                Else
                    MsgBox(sMsg, vbOKOnly + vbExclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            Else
                'Has been printed
                bReprinted = bPrevPrinted
                ' A template that PreviouslyPrinted reports as printed, but with bPrevPrinted
                ' False, returns False without printing.
                If Not bReprinted Then
                    'First time print and it failed or was not successful
                    Return False
                End If
            End If

            ' The previously printed branch creates no engine, so there AnyDeliverySucceeded
            ' examines the cppe left by an earlier send in this form, if any. Example: two
            ' collected IDs and a document result with Success True give True; an empty ID list
            ' gives False without looking at any results.
            bDelivered = PDocIDList IsNot Nothing AndAlso PDocIDList.Count > 0 AndAlso AnyDeliverySucceeded()

            ' success stays True in the reprint branch because nothing is transmitted there.
            Return success

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    Private Function AnyDeliverySucceeded() As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation", False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' Scans every result of every document in cppe and returns True at the first success.
            ' No engine, no document list, or documents whose Results are Nothing all count as no
            ' delivery.
            If cppe Is Nothing OrElse cppe.Documents Is Nothing Then
                Return False
            End If

            For Each doc As PrintDocument In cppe.Documents
                If doc.Results IsNot Nothing Then
                    For Each res As PrintResult In doc.Results
                        If res.Success Then Return True
                    Next
                End If
            Next

            Return False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function


    Private Function AllResultsAreFailure(list As List(Of SendLetterResult)) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {list}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' Returns False at the first result with Success set and True otherwise. An empty list
            ' gives True, and a Nothing list throws in the loop, which is then logged and
            ' rethrown.
            For Each result In list
                If result.Success Then Return False
            Next

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    Private Function GetReadyToPrintViolationAction() As ViolationAction
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation", False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim cVA As ViolationAction

            ' Walks curViolation.Actions from index 0, the newest entry. Example:
            ' [LETTER_READY_TO_PRINT, INVC_SENT] returns the first item, while [INVC_SENT,
            ' LETTER_READY_TO_PRINT] returns Nothing because the sent entry is met first. Other
            ' action types are skipped.
            For Each cVA In curViolation.Actions
                If cVA.ActionType = AlmeVo.Enums.ViolationActions.LETTER_READY_TO_PRINT Then
                    Return cVA
                ElseIf cVA.ActionType = AlmeVo.Enums.ViolationActions.INVC_SENT Then
                    'Nothing indicates that the next invoice action is already sent
                    Return Nothing
                End If
            Next

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    Private Function GetLastPrintViolationAction() As ViolationAction
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation", False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim cVA As ViolationAction

            ' The same walk without the INVC_SENT stop. For [INVC_SENT, LETTER_READY_TO_PRINT] it
            ' returns the second item, which lets the resend path find a letter after it was sent.
            For Each cVA In curViolation.Actions
                If cVA.ActionType = AlmeVo.Enums.ViolationActions.LETTER_READY_TO_PRINT Then
                    Return cVA
                End If
            Next

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    Private Function GetViolationActionFineCount(iVActionID As Integer) As Integer
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {iVActionID}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' The count comes from the stored procedure CheckFineForViolationActionID. A reported
            ' failure shows its message and returns 0, and any exception inside the inner Try
            ' returns 0 without a message, so 0 means either no fines or a failed lookup.
            Dim iFineCount As Integer = 0
            Dim sMsg As String = ""
            Dim prmPAction As ArrayList

            Try
                prmPAction = New ArrayList
                ' The single input parameter is the integer action ID, named @ViolationActionID.
                prmPAction.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iVActionID, "@ViolationActionID", ParameterDirection.Input, 0))

                ' ToArray with the element type gives a typed array, which DirectCast turns into
                ' the OleDbParameter() array the call expects; iFineCount and sMsg are filled by
                ' the call.
                If Not Globals.DT.ExecuteSPScalarInteger("[CheckFineForViolationActionID]", DirectCast(prmPAction.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), iFineCount, sMsg) Then
                    MsgBox(sMsg, vbOKOnly + vbExclamation, AlmeVo.Globals.gBrandName)
                    Return 0
                Else
                    Return iFineCount
                End If
            Catch ex As Exception
                Return 0
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function


#Region " Hearing "

    Private Sub tsbNewHearing_Click(sender As Object, e As EventArgs) Handles tsbNewHearing.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim fHearing As frmHearing
            fHearing = New frmHearing
            Dim cHearing As Hearing
            Dim sMsg As String
            ' Only a dialog closed with OK is saved. The hearing is tied to the current violation
            ' before Save, and it is added at the head of curViolation.Hearings only when Save
            ' returns True; otherwise the click ends with the list unchanged.
            If fHearing.ShowDialog() = Windows.Forms.DialogResult.OK Then
                cHearing = fHearing.Hearing
                sMsg = ""
                cHearing.ViolationID = curViolation.ViolationID
                If Not cHearing.Save(sMsg) Then Return
                curViolation.Hearings.Insert(0, cHearing)
                LoadHearings()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub tsbEditHearing_Click(sender As Object, e As EventArgs) Handles tsbEditHearing.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' Nothing happens without a selected row. The first selected row's Tag holds the
            ' Hearing object that is passed to the dialog.
            If dgHearings.SelectedRows.Count > 0 Then
                Dim cHearing As Hearing

                cHearing = dgHearings.SelectedRows(0).Tag

                Dim fHearing As frmHearing
                Dim sMsg As String

                fHearing = New frmHearing(cHearing)
                If fHearing.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sMsg = ""
                    cHearing = fHearing.Hearing
                    cHearing.ViolationID = curViolation.ViolationID
                    ' The grid is reloaded after Save whatever Save returns.
                    cHearing.Save(sMsg)
                    LoadHearings()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub tsbDeleteHearing_Click(sender As Object, e As EventArgs) Handles tsbDeleteHearing.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            If dgHearings.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to delete this hearing?", vbYesNo Or vbQuestion, "Confirm Delete") = vbYes Then
                    Dim cHearing As Hearing
                    cHearing = dgHearings.SelectedRows(0).Tag
                    Dim sMsg As String
                    sMsg = ""
                    cHearing.Delete(sMsg)
                    ' The delete counts as failed when Delete leaves a message in sMsg. In that
                    ' case the message is shown and the in-memory list is left alone.
                    If sMsg <> "" Then
                        MsgBox(sMsg, vbOKOnly + vbExclamation, AlmeVo.Globals.gBrandName)
                        Return
                    End If
                    ' The hearing leaves curViolation.Hearings only after a delete with no
                    ' message, and then the grid is rebuilt.
                    curViolation.Hearings.Remove(cHearing)
                    LoadHearings()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub dgHearings_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgHearings.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(),
                                              "Toolboxes.Violation Viewer.Violation",
                                              New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            If dgHearings.SelectedRows.Count > 0 Then
                ' Double-click reuses the edit button's handler through PerformClick, so editing
                ' always follows one path. The selection check here matches the one inside that
                ' handler.
                tsbEditHearing.PerformClick()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

#End Region

End Class
