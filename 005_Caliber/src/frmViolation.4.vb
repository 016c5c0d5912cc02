' Manages part of a violation form: it lists voice recordings, works out the next follow-up from
' the violation's action history, gets new violation numbers, refills knowledge-base items for a
' chosen category, and saves the form back into the violation. All methods share the form-level
' curViolation, and most also use curClient, curGroup and curUnit.
' GetLastNotificationDateAndSetNextAction sets cboNextActions, dpNextFollowUpDate, btnActionNow
' and NextActionDate together. SaveViolation copies every control into curViolation, calls
' GetNewViolationNumber for a new record, may print a close letter, and only then persists.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Caliber.CommonFunctions
Imports AlmeVo.xNullFunctions
Imports AlmeVo.CommonProcedures
Imports SharedObjects.Globals
Imports CaliberData.DBTableBase
Imports SharedObjects
Imports Caliber.Common_Objects
Imports First_Read.IPM
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList.Nodes
Imports Caliber.Common_Objects.Common
Imports Caliber.Common_Objects.CaliberPrivileges
Imports Caliber.ClientMethods
Imports ControlsLib
Imports Caliber.Common_Objects.SplashScreen
Imports Caliber.VCP.UI
Imports Caliber.ToolTips
Imports First_Read
Imports AlmeVo.Enums
Imports Caliber.Common_Objects.LoggingService
Imports AlmeVo

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Methods "
	''' <summary>
	''' Fills lstRecs from curViolation, loading the recordings first when the collection is empty.
	''' bVoiceRecordingsLoaded is set only if the loop finishes without an early exit.
	''' </summary>
	Private Sub LoadVoiceRecordings()
	    If mbDisposing Then Exit Sub
	    lstRecs.Items.Clear()
	    ' DoEvents can run a pending close of the form, so mbDisposing is checked again after each
	    ' call before touching curViolation or the list.
	    Application.DoEvents()
	    If curViolation Is Nothing Then Exit Sub
	    If mbDisposing Then Exit Sub
	    ' The load is lazy, so a violation with no recordings asks for them again on every call.
	    If curViolation.VoiceRecordings.Count = 0 Then curViolation.LoadVoiceRecordings()
	    Dim pRec As PicRec

	    For Each pRec In curViolation.VoiceRecordings
	        lstRecs.Items.Add(pRec)
	        Application.DoEvents()
	        If mbDisposing Then Exit Sub
	    Next

	    ' Selecting index 0 gives the list a current recording whenever at least one was added.
	    If lstRecs.Items.Count > 0 Then lstRecs.SelectedIndex = 0
	    bVoiceRecordingsLoaded = True
	End Sub

	''' <summary>
	''' Walks curViolation.Actions in stored order to set the next-action combo, the follow-up
	''' picker, NextActionDate and the past-due look of btnActionNow, and returns the date it
	''' settles on. A ManualChange action is matched by StageID against combo items scanned from
	''' index Count-2 down to 0, so the last item is never compared. For example, with 5 items the
	''' scan is 3, 2, 1, 0: a match at 1 selects item 2, but a match at 3 stays on 3.
	''' </summary>
	Private Function GetLastNotificationDateAndSetNextAction() As DateTime
	    Dim loadLastNotification As Boolean = False
	    Dim bLoadedReminder As Boolean = False
	    ' datMon holds a manual reminder date; once bLoadedReminder is True it overrides any
	    ' computed follow-up date.
	    Dim datMon As Date = Date.MinValue
	    If curViolation IsNot Nothing Then
	        Dim NextActionDateLocal As Date = dNull()
	        If curViolation.Actions.Count = 0 Then curViolation.LoadActions()
	        For Each va As ViolationAction In curViolation.Actions
	            If va.ActionType = ViolationActions.ManualChange Then
	                For intIdx As Integer = cboNextActions.GetItems.Count - 2 To 0 Step -1
	                    Dim vaShort As ViolationActionShort = cboNextActions.GetItems(intIdx)

	                    ' This sits inside the item scan, so it runs only when the combo has at
	                    ' least two items, and only the first qualifying ManualNextActionDate is
	                    ' kept.
	                    If bLoadedReminder = False And loadLastNotification = False Then
	                        If va.ManualNextActionDate > dNull() Then
	                            bLoadedReminder = True
	                            datMon = va.ManualNextActionDate
	                        End If
	                    End If

	                    If vaShort.StageID = va.StageID Then
	                        If intIdx < cboNextActions.GetItems.Count - 2 Then
	                            cboNextActions.SelectedIndex = intIdx + 1
	                        Else
	                            cboNextActions.SelectedIndex = intIdx
	                        End If
	                        If loadLastNotification = False Then
	                            If NextActionDateLocal <> dNull() Then
	                                dpNextFollowUpDate.Value = NextActionDateLocal.ToShortDateString
	                            Else
	                                ' The default follow-up is the matched item's FollowUpDays
	                                ' added to the action date, e.g. FollowUpDays 10 on an action
	                                ' dated day 1 gives day 11. The days come from the matched
	                                ' item intIdx, not from the item selected above.
	                                dpNextFollowUpDate.Value = DateAdd(DateInterval.Day, CType(cboNextActions.GetItems(intIdx), ViolationActionShort).FollowUpDays, va.ActionDate)
	                            End If
	                            NextActionDate = dpNextFollowUpDate.Value.ToShortDateString
	                        End If

	                        If bLoadedReminder = True Then
	                            dpNextFollowUpDate.Value = datMon
	                            NextActionDate = datMon
	                        End If
	                        If bReadOnly = False Then
	                            dpNextFollowUpDate.Enabled = True
	                            btnActionNow.Enabled = True
	                        End If
	                        ' A follow-up date on or before today marks the violation past due and
	                        ' turns the button white on firebrick.
	                        If dpNextFollowUpDate.Value.ToShortDateString <= Today Then
	                            btnActionNow.ForeColor = Color.White
	                            btnActionNow.BackColor = Color.Firebrick
	                            bIsPastDue = True
	                        Else
	                            btnActionNow.ForeColor = SystemColors.ControlText
	                            btnActionNow.BackColor = SystemColors.Control
	                            bIsPastDue = False
	                        End If
	                        bLastNotificationExists = True
	                        ' When a reminder is pending the method does not return, so later
	                        ' actions are still read and the reminder date wins at the end.
	                        If bLoadedReminder = False Then
	                            Return NextActionDate
	                        End If
	                    End If
	                Next
	            ElseIf va.ActionType = ViolationActions.ViolationStarted And bLoadedReminder = False Then
	                NextActionDateLocal = va.RefDate.ToShortDateString
	                dpNextFollowUpDate.Value = NextActionDateLocal.ToShortDateString
	                NextActionDate = dpNextFollowUpDate.Value.ToShortDateString
	                bLastNotificationExists = True
	                loadLastNotification = True
	            ElseIf va.ActionType = ViolationActions.FollowUp Then
	                ' A FollowUp action with a manual next date records it as the reminder, even
	                ' after a ViolationStarted action.
	                If va.ManualNextActionDate > dNull() Then
	                    bLoadedReminder = True
	                    datMon = va.ManualNextActionDate
	                End If
	            End If
	        Next
	    End If
	    ' Reached when no ManualChange match returned early. The combo goes back to its first
	    ' item; with fewer than two items btnActionNow is disabled, and the picker shows today
	    ' unless ViolationStarted already set it.
	    If cboNextActions.GetItems.Count > 1 Then
	        cboNextActions.SelectedIndex = 0
	        If bReadOnly = False Then btnActionNow.Enabled = True
	        If loadLastNotification = False Then
	            dpNextFollowUpDate.Value = curViolation.ViolationDate

	            If bReadOnly = False Then dpNextFollowUpDate.Enabled = True
	        End If
	    Else
	        btnActionNow.Enabled = False
	        If loadLastNotification = False Then
	            dpNextFollowUpDate.Value = Today
	            dpNextFollowUpDate.Enabled = False
	        End If
	    End If
	    ' The past-due colours and bLastNotificationExists are cleared on this path, undoing
	    ' anything set in the loop.
	    bIsPastDue = False
	    btnActionNow.ForeColor = SystemColors.ControlText
	    btnActionNow.BackColor = SystemColors.Control
	    bLastNotificationExists = False
	    ' The result is the ViolationStarted date when there is no reminder. Otherwise, without a
	    ' reminder, it returns the violation date while NextActionDate copies the picker. With a
	    ' reminder, datMon sets the picker and NextActionDate and is returned.
	    If loadLastNotification = True And bLoadedReminder = False Then
	        Return NextActionDate
	    ElseIf bLoadedReminder = False Then
	        NextActionDate = dpNextFollowUpDate.Value.ToShortDateString
	        Return curViolation.ViolationDate
	    Else
	        NextActionDate = datMon
	        dpNextFollowUpDate.Value = datMon
	        Return datMon
	    End If
	End Function

	''' <summary>
	''' Runs the GetNextViolationNumber procedure with the client code, group code, client ID and
	''' current year, each passed through sNull or iNull. The number comes back in vNum. Returns
	''' False with erMsg filled when DT reports failure or an exception is thrown.
	''' </summary>
	Private Function GetNewViolationNumber(ByRef vNum As String, ByRef erMsg As String) As Boolean
	    Try
	        Dim sSQL As String = ""
	        sSQL = String.Format("EXEC [GetNextViolationNumber] {0}, {1}, {2}, {3}", sNull(curClient.Code, 1, True), sNull(curGroup.Code, 1, True), iNull(curClient.ClientID, 1, True), iNull(Now.Year, 1, True))
	        If Not DT.SelectScalarString(sSQL, vNum, erMsg) Then
	            Return False
	        End If

	    Catch ex As Exception
	        erMsg = ex.Message
	        Return False
	    End Try
	    Return True
	End Function
#End Region

	''' <summary>
	''' Rebuilds cboItems for the chosen category and client. A row is kept only when it is assigned
	''' and either active or the violation's current item, so an inactive item stays selectable only
	''' for the violation that already uses it.
	''' </summary>
	Private Sub cboCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
	    If cboCategories.SelectedItem Is Nothing Then Exit Sub
	    Dim sErMsg As String = ""
	    Dim DS As New DataSet
	    Dim sSQL As String = ""
	    cboItems.ClearItems()
	    cboItems.SelectedItem = Nothing
	    sSQL = String.Format("EXEC LoadClientKBItems {0}, {1}", iNull(DirectCast(cboCategories.SelectedItem, KBCategory).KBCatID, 1, True), iNull(curClient.ClientID, 1, True))
	    DT.SelectFill(sSQL, "KBI", DS, sErMsg)
	    Dim bAdd As Boolean
	    For Each dr As DataRow In DS.Tables("KBI").Rows
	        If Not xNullFunctions.bNull(dr("Inactive")) Or curViolation.KBItemID = xNullFunctions.iNull(dr("KBItemID")) Then
	            If xNullFunctions.bNull(dr("Assigned")) Then
	                Dim pKBItem As New Common_Objects.KBItem(dr)
	                bAdd = True
	                If pKBItem.Inactive = True Then
	                    If Not curViolation.KBItemID = pKBItem.KBItemID Then bAdd = False
	                End If
	                If bAdd = True Then cboItems.AddItem(pKBItem)
	            End If
	        End If
	    Next

	    ' Selecting the first item replaces whatever item was chosen before the category changed.
	    If cboItems.GetItems.Count > 0 Then cboItems.SelectedIndex = 0
	End Sub

	''' <summary>
	''' Both save buttons share this handler. mClickedSave is set whatever the outcome, and the form
	''' closes through btnCancel only when the save succeeded and the sender was Save and Close.
	''' </summary>
	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAndClose.Click
	    mClickedSave = True
	    If SaveViolation(False) AndAlso sender Is btnSaveAndClose Then btnCancel.PerformClick()
	End Sub

	Private Function SaveViolation(ByVal bShowMessage As Boolean) As Boolean
	    If IsValidated() = False Then Return False
	    Dim sErMsg As String = ""
	    Dim pAction As ViolationAction = Nothing
	    Dim pCreatedAction As ViolationAction = Nothing
	    ' Joins the date part of dpViolationDate with the hour, minute and second of
	    ' dpViolationTime's EditValue.
	    Dim datViolation As New DateTime(dpViolationDate.Value.Year, dpViolationDate.Value.Month, dpViolationDate.Value.Day, dpViolationTime.EditValue.Hour, dpViolationTime.EditValue.Minute, dpViolationTime.EditValue.Second)

	    With curViolation
	        ' The old status is captured before Status is overwritten, because the close-letter
	        ' check below needs the transition.
	        Dim eOldStatus As ViolationStatuses = .Status
	        If dpAppealDate.Checked Then
	            .AppealDate = dpAppealDate.Value
	        Else
	            .AppealDate = dNull()
	        End If
	        If curClient IsNot Nothing Then .ClientID = curClient.ClientID
	        .Description = txtDescription.Text
	        .GroupID = curGroup.ID
	        .KBCatID = CType(cboCategories.SelectedItem, KBCategory).KBCatID
	        .KBItemID = CType(cboItems.SelectedItem, Common_Objects.KBItem).KBItemID
	        ' Inspector fields are reset first, then taken from the combo or, when nothing is
	        ' selected, from the current user.
	        .InspectorID = 0
	        .Inspector = ""
	        If cboInspectors.SelectedItem IsNot Nothing Then
	            .InspectorID = iNull(CType(cboInspectors.SelectedItem, Common_Objects.ListItem).Value)
	            .Inspector = sNull(CType(cboInspectors.SelectedItem, Common_Objects.ListItem).Text)
	        Else
	            .InspectorID = gUsr.RefID
	            .Inspector = gUsr.DisplayFL
	        End If
	        .Latitude = txtLatitude.Text
	        .LocX = iNull(txtLocX.Text)
	        .LocY = iNull(txtLocY.Text)
	        .Longitude = txtLongitude.Text
	        ' Status is the combo's index cast to the enum, so the combo's item order must match
	        ' the enum's values.
	        .Status = CType(cboStatus.SelectedIndex, ViolationStatuses)
	        Dim eNewStatus As ViolationStatuses = CType(cboStatus.SelectedIndex, ViolationStatuses)
	        If .Status = ViolationStatuses.Monitored Then
	            Dim pReason As ViolationMonitoredReason = TryCast(cboMonitoredReason.SelectedItem, ViolationMonitoredReason)
	            If pReason IsNot Nothing Then
	                .MonitoredReasonID = pReason.ID
	            Else
	                .MonitoredReasonID = 0
	            End If
	        Else
	            .MonitoredReasonID = 0
	        End If
	        ' Monitored violations are never flagged for printing.
	        If .Status <> ViolationStatuses.Monitored Then
	            .Print = chkPrint.Checked
	        Else
	            .Print = False
	        End If
	        .UnitAccountID = curUnitAccountID
	        .UnitID = curUnit.UnitID
	        .ViolationDate = datViolation
	        .RequiredAction = txtRequiredAction.Text
	        ' AutoFineStartDate is set to yesterday only when auto fines are switched on now; a
	        ' violation that already had them keeps its start date.
	        If Not .AutoFines And chkAutoFines.Checked Then
	            .AutoFineStartDate = DateAdd(DateInterval.Day, -1, Today)
	        End If
	        .AutoFines = chkAutoFines.Checked

	        ' ViolationID 0 marks a new violation. Its Created action goes to the front of Actions
	        ' before the number is fetched and is taken out again if that fails, so a retry does
	        ' not add a second one.
	        If .ViolationID = 0 Then
	            .Source = Violation.ViolationSources.Desktop
	            pAction = New ViolationAction
	            ' The text uses the lower-cased enum name, e.g. a Monitored status gives "Created
	            ' monitored violation."
	            pAction.Action = String.Format("Created {0} violation.", [Enum].GetName(GetType(ViolationStatuses), .Status).ToString.ToLower)
	            pAction.ActionDate = datViolation
	            pAction.ActionType = ViolationActions.Created
	            pAction.Author = gUsr.DisplayFL
	            pAction.Printed = False
	            pAction.RefType = ViolationActionReferenceTypes.None
	            pAction.RefID = 0
	            pAction.Source = Violation.ViolationSources.Desktop
	            pAction.StageID = 0
	            pAction.TemplateID = 0
	            pAction.TemplateName = ""
	            .Actions.Insert(0, pAction)
	            pCreatedAction = pAction
	            Dim sViolationNumber As String = ""
	            If Not GetNewViolationNumber(sViolationNumber, sErMsg) Then
	                .Actions.Remove(pCreatedAction)
	                MsgBox("Violation failed to save for the following reason:  " & sErMsg, MsgBoxStyle.Exclamation, "Save Failure")
	                Return False
	            End If
	            txtViolationNumber.Text = sViolationNumber
	            .ViolationNumber = txtViolationNumber.Text
	            llWhyBlank.Visible = False
	        End If

	        ' A close letter is considered only when the status moves to Closed from anything
	        ' other than Closed or Monitored and the management setting allows it. The client is
	        ' fully loaded so its close-letter settings and template ID can be read.
	        If Not (eOldStatus = ViolationStatuses.Closed) And Not (eOldStatus = ViolationStatuses.Monitored) And eNewStatus = ViolationStatuses.Closed And gMgmtCO.EnableSendLetterOnClose Then
	            If Not Client.IsFullyLoaded Then
	                Client.LoadFull("")
	            End If
	            If Client.SendLetterOnViolationClose And Client.OnViolationCloseTemplateId > 0 Then
	                Dim alPDocIDs As New ArrayList
	                Dim sTemplateName As String = gCore.LoadTemplateName(Client.OnViolationCloseTemplateId)
	                pAction = New ViolationAction
	                pAction.ActionDate = Now
	                pAction.ActionType = ViolationActions.PrintedLetter
	                pAction.Author = gUsr.DisplayFL
	                pAction.Printed = True
	                pAction.Source = Violation.ViolationSources.Desktop
	                pAction.TemplateID = Client.OnViolationCloseTemplateId
	                pAction.TemplateName = sTemplateName
	                pAction.ViolationID = .ViolationID
	                pAction.Action = String.Format("Sent on violation close '{0}' letter.", sTemplateName)
	                Dim bCancel As Boolean
	                Dim bDelivered As Boolean = False
	                Dim bPrintOk As Boolean = PrintThisViolation(pAction, False, False, bCancel, alPDocIDs, bDelivered, False)
	                ' A print or a delivery counts as sent. Under the new process every returned
	                ' document ID is copied into PDocIDList; otherwise PDocID is set to 0.
	                If bPrintOk OrElse bDelivered Then
	                    If bUseNewProcess Then
	                        pAction.PDocIDList = New ArrayList
	                        If alPDocIDs IsNot Nothing AndAlso alPDocIDs.Count > 0 Then
	                            For Each iPDocID As Integer In alPDocIDs
	                                pAction.PDocIDList.Add(iPDocID)
	                            Next
	                        End If
	                    Else
	                        pAction.PDocID = 0
	                    End If
	                    lblFollowUpDate.Text = "Now"
	                    chkPrint.Checked = False
	                    .Print = False
	                    _logger.ForContext("MethodName", "SaveViolation_SendLetterOnClose").Information("Recorded PrintedLetter ViolationAction (on close) for ViolationID {ViolationID} with {PDocCount} PDoc link(s). bPrintOk={PrintOk}, bDelivered={Delivered}.", .ViolationID, alPDocIDs.Count, bPrintOk, bDelivered)
	                Else
	                    ' When nothing was sent, the action text says so and Print stays on, so
	                    ' the violation remains flagged for a letter.
	                    pAction.Action = String.Format("Sent on violation close '{0}' letter. Cancelled nothing in MailMatrix", sTemplateName)
	                    chkPrint.Checked = True
	                    .Print = True
	                    _logger.ForContext("MethodName", "SaveViolation_SendLetterOnClose").Warning("Violation letter (on close) for ViolationID {ViolationID} was not recorded. bPrintOk={PrintOk}, bDelivered={Delivered}, PDocCount={PDocCount}.", .ViolationID, bPrintOk, bDelivered, alPDocIDs.Count)
	                End If
	                ' The letter action goes to the front of Actions whether or not the letter was
	                ' sent.
	                .Actions.Insert(0, pAction)
	            End If
	        End If

	        ' After a successful save the unit's colour bitmask is updated, a saved event is
	        ' raised for this violation, the notes-changed flag is cleared and the duplicate
	        ' controls appear. On failure only the Created action is removed before the error is
	        ' shown.
	        If .Save(sErMsg, False) Then
	            curUnit.UpdateColorBitmask(0)
	            EventFactory.Factory.RaiseViolationSavedEvent(New ArrayList From {curViolation})
	            mNotesChanged = False
	            If bShowMessage Then MsgBox("Violation has been saved.", MsgBoxStyle.Information, "Violation Saved")
	            btnDuplicate.Visible = True
	            pbHelpDuplicate.Visible = True
	            Return True
	        Else
	            If pCreatedAction IsNot Nothing Then .Actions.Remove(pCreatedAction)
	            MsgBox("Violation failed to save for the following reason:  " & sErMsg, MsgBoxStyle.Exclamation, "Save Failure")
	            Return False
	        End If
	    End With
	End Function

End Class
