' Fills the violation form's grids, combo boxes and picture list from the current violation
' (curViolation) and from lookup data, and maintains the list of monitored reasons. Each grid
' loader clears its control, loads the violation's child collection only when it is empty, adds
' one row per item with the item in the row's Tag, clears the selection and sets its loaded flag.
' Every routine follows the same logging pattern: Enter on entry, a stopwatch, Fault and rethrow
' on error, and the elapsed time logged in Finally, so early exits are timed too. The add and
' delete buttons save through ViolationMonitoredReason, then reload the combo, and
' UpdateMonitoredReasonVisibility ties the reason controls to the status combo. mbDisposing is
' tested repeatedly so that loading stops once it is set.
Imports System.Reflection
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Partial Public Class frmViolation
  Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Global Objects "

#End Region

#Region " Private Routines - General "

  ''' <summary>
  ''' Fills dgActions with one row per action. When bUseNewProcess is False, dgLetters is filled
  ''' from the same loop using only LetterSent and LetterReSent actions; otherwise LoadLetters fills
  ''' it after the loop. Actions are fetched only when the collection is empty, so a violation with
  ''' no actions is queried again on each call.
  ''' </summary>
  Private Sub LoadActions()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      If mbDisposing = False Then

        If mbDisposing = False Then dgActions.ClearDG()
        If bUseNewProcess = False Then
          If mbDisposing = False Then dgLetters.ClearDG()
        End If

        If curViolation IsNot Nothing Then
          If curViolation.Actions.Count = 0 Then curViolation.LoadActions()

          For Each curAction As ViolationAction In curViolation.Actions
            ' Leaving here leaves both grids partly filled and bActionsLoaded unset; the Finally
            ' block still logs the time.
            If mbDisposing = True Then Exit Sub
            Dim curRow As New DJDataGridViewRow() With {.Tag = curAction}
            curRow.CreateCells(Me.dgActions, _
                               curAction.ActionDateString, _
                               curAction.Action, _
                               curAction.Author)

            If bUseNewProcess = False Then
              If curAction.ActionType = ViolationActions.LetterSent Or curAction.ActionType = ViolationActions.LetterReSent Then
                Dim curLetterRow As New DJDataGridViewRow() With {.Tag = curAction}
                ' The letter text is the template name plus a resend suffix. For example,
                ' TemplateName "Notice" on a LetterReSent action whose text contains "from
                ' archive" gives "Notice (resent from archive)", and a plain LetterSent gives
                ' "Notice".
                curLetterRow.CreateCells(Me.dgLetters, _
                      curAction.ActionDateString, _
                      curAction.TemplateName & IIf(curAction.ActionType = ViolationActions.LetterReSent, _
                      " (resent" & IIf(curAction.Action.Contains("from archive"), " from archive", "") & ")", ""), _
                      curAction.Author)
              End If
            End If


          Next curAction

          ' In the new process, letters come from LoadLetters instead of from the action list,
          ' which is why dgLetters was not cleared above.
          If bUseNewProcess = True Then
            LoadLetters()
          End If

          If Me.mbDisposing = False Then Me.dgActions.ClearSelection()
          If Me.mbDisposing = False Then Me.dgLetters.ClearSelection()
          Me.dgActions.SetProperties()
          Me.dgLetters.SetProperties()
          Me.bActionsLoaded = True

          ' In read-only mode these controls keep their current state. Otherwise each is disabled
          ' for Closed or Cancelled violations, and the follow-up date also requires
          ' HasASendLetterAction to be True.
          If bReadOnly = False Then
            Me.btnActionNow.Enabled = (Me.curViolation.Status <> Enums.ViolationStatuses.Closed) And (Me.curViolation.Status <> Enums.ViolationStatuses.Cancelled)
            Me.dpNextFollowUpDate.Enabled = (Me.curViolation.Status <> Enums.ViolationStatuses.Closed) And HasASendLetterAction() And (Me.curViolation.Status <> Enums.ViolationStatuses.Cancelled)
            Me.cboNextActions.Enabled = (Me.curViolation.Status <> Enums.ViolationStatuses.Closed) And (Me.curViolation.Status <> Enums.ViolationStatuses.Cancelled)
            Me.chkHistoryMode.Enabled = (Me.curViolation.Status <> Enums.ViolationStatuses.Closed) And (Me.curViolation.Status <> Enums.ViolationStatuses.Cancelled)
          End If

        End If

      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Fills cboInspectors from the LoadProblemInspectors procedure. It keeps active inspectors and,
  ''' for a saved violation (ViolationID &gt; 0), also the violation's own inspector even if
  ''' inactive, so an existing assignment can still be shown. Because Or evaluates both sides,
  ''' curViolation is read for every row and must be set before this runs.
  ''' </summary>
  Private Sub LoadEmployees()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Dim ds As New DataSet
      Dim sErrorString As String = ""
      Dim sSQL As String = ""

      ' Inspectors          --------------------------------------------------------------------------
      cboInspectors.ClearItems()
      sSQL = "EXEC LoadProblemInspectors"

      ' If the query fails, the combo is left empty and the method carries on to clear the
      ' selection.
      If DT.SelectFill(sSQL, "Ins", ds, sErrorString) Then
        For Each curRow As DataRow In ds.Tables("Ins").Rows
          If xNullFunctions.bNull(curRow.Item("Active"), 0, True) Or (curViolation.ViolationID > 0 And curViolation.InspectorID = xNullFunctions.iNull(curRow.Item("InspectorID"), 0, True)) Then cboInspectors.AddItem(New ListItem(xNullFunctions.sNull(curRow.Item("Inspector"), 0, True), xNullFunctions.iNull(curRow.Item("InspectorID"), 0, True)))
        Next

      End If
      ' No inspector is selected after loading; selecting one is left to the caller.
      Me.cboInspectors.SelectedIndex = -1
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds cboMonitoredReason with a blank ViolationMonitoredReason at index 0. The other
  ''' routines treat index 0 as "no reason": selection lookups fall back to it and leaving Monitor
  ''' status resets to it.
  ''' </summary>
  Private Sub LoadMonitoredReasons()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      cboMonitoredReason.ClearItems()

      ' Add blank item as first entry so user can deselect
      cboMonitoredReason.AddItem(New ViolationMonitoredReason())

      Dim sErrorString As String = ""
      For Each reason In ViolationMonitoredReason.LoadAll(sErrorString)
        cboMonitoredReason.AddItem(reason)
      Next

      ' Load errors are reported only after any reasons that did load have been added, and the
      ' blank entry is selected either way.
      If sErrorString <> "" Then
        MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
      End If

      Me.cboMonitoredReason.SelectedIndex = 0
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Selects the entry whose ID equals reasonID. For IDs of zero or less, or IDs that are not
  ''' found, it selects the blank entry at index 0. For example, with items [blank, ID 4, ID 7],
  ''' reasonID 7 selects index 2 and reasonID 9 selects index 0.
  ''' </summary>
  Private Sub SelectMonitoredReasonInCombo(ByVal reasonID As Integer)
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {reasonID}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      If reasonID <= 0 Then
        If cboMonitoredReason.GetItems.Count > 0 Then Me.cboMonitoredReason.SelectedIndex = 0
      Else
        For x = 0 To Me.cboMonitoredReason.GetItems.Count - 1
          ' TryCast skips any item that is not a ViolationMonitoredReason instead of throwing.
          Dim reason = TryCast(cboMonitoredReason.GetItems.Item(x), ViolationMonitoredReason)
          If reason IsNot Nothing AndAlso reason.ID = reasonID Then
            Me.cboMonitoredReason.SelectedIndex = x
            ' Return inside the Try still runs the Finally block, so the call is logged.
            Return
          End If
        Next
        If cboMonitoredReason.GetItems.Count > 0 Then Me.cboMonitoredReason.SelectedIndex = 0
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  Private Sub UpdateMonitoredReasonVisibility()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      ' This depends on the order of items in cboStatus. If the statuses are reordered, this index
      ' must change or the reason controls will appear for the wrong status.
      Dim isMonitored As Boolean = (cboStatus.SelectedIndex = 2) ' 3rd option is "Monitor"
      Me.lblMonitoredReason.Visible = isMonitored
      Me.cboMonitoredReason.Visible = isMonitored
      Me.btnAddMonitoredReason.Visible = isMonitored AndAlso Not Me.bReadOnly
      Me.btnDeleteMonitoredReason.Visible = isMonitored AndAlso Not Me.bReadOnly
      Me.cboMonitoredReason.Enabled = Not bReadOnly

      ' Leaving Monitor status resets the hidden reason to the blank entry, so a stale reason is
      ' not kept.
      If Not isMonitored AndAlso cboMonitoredReason.GetItems.Count > 0 Then Me.cboMonitoredReason.SelectedIndex = 0
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  Private Sub btnAddMonitoredReason_Click(sender As Object, e As EventArgs) Handles btnAddMonitoredReason.Click
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      ' Input is trimmed first, so a cancelled dialog, empty input or whitespace-only input
      ' returns without saving.
      Dim newReason As String = InputBox("Enter the new monitored reason:", "New Monitored Reason", "").Trim()
      If String.IsNullOrWhiteSpace(newReason) Then Return

      ' Validate length against database constraint (255 characters)
      If newReason.Length > 255 Then
        MsgBox("Reason cannot exceed 255 characters.", MsgBoxStyle.Exclamation, gBrandName)
        Return
      End If

      Dim newMonitoredReason As New ViolationMonitoredReason()
      newMonitoredReason.Reason = newReason

      Dim sErrorString As String = ""
      ' If the save fails, the message is shown and the combo is left unchanged.
      If Not newMonitoredReason.Save(sErrorString) Then
        MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
        Return
      End If

      ' The combo is reloaded before the new reason is selected. The selection uses the ID held on
      ' newMonitoredReason after Save; if no matching entry is found, the blank entry is selected.
      LoadMonitoredReasons()
      SelectMonitoredReasonInCombo(newMonitoredReason.ID)
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  Private Sub btnDeleteMonitoredReason_Click(sender As Object, e As EventArgs) Handles btnDeleteMonitoredReason.Click
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Dim selectedReason = TryCast(cboMonitoredReason.SelectedItem, ViolationMonitoredReason)
      ' The blank entry (ID 0) and an empty selection cannot be deleted and are ignored silently.
      If selectedReason Is Nothing OrElse selectedReason.ID = 0 Then Return
      If MsgBox("Are you sure you want to delete the reason '" & selectedReason.Reason & "'? Violations already using this reason will keep the reference, but it will no longer appear in the list.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") <> MsgBoxResult.Yes Then Return

      Dim sErrorString As String = ""
      If selectedReason.Delete(sErrorString) Then
        ' After a successful delete, reloading leaves the blank entry selected.
        LoadMonitoredReasons()
      Else
        MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Shows "(created by: name)" only when the selected inspector is not the creator. For a saved
  ''' creator (CreatedBy &gt; 0), it compares with CreatedBy and shows CreatedByName, or the current
  ''' user's name if that is empty. Otherwise it compares with the current user's RefID. For
  ''' example, CreatedBy 12 with inspector 15 selected shows the label, and inspector 12 leaves it
  ''' blank.
  ''' </summary>
  Private Sub cboInspectors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInspectors.SelectedIndexChanged
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      ' The label is cleared first, so having no selection or a matching inspector leaves it
      ' empty.
      Me.lblCreatedBy.Text = ""

      If Me.cboInspectors.SelectedItem IsNot Nothing Then
        If curViolation IsNot Nothing Then
          If curViolation.CreatedBy > 0 Then
            If xNullFunctions.iNull( _
                  CType(Me.cboInspectors.SelectedItem, Common_Objects.ListItem).Value, 0, True) <> curViolation.CreatedBy Then
              Me.lblCreatedBy.Text = String.Format("(created by:  {0})", _
                                                   IIf(curViolation.CreatedByName = "", _
                                                       gUsr.DisplayFL, _
                                                       curViolation.CreatedByName))
            End If
          Else
            If xNullFunctions.iNull( _
                  CType(Me.cboInspectors.SelectedItem, Common_Objects.ListItem).Value, 0, True) <> gUsr.RefID Then
              Me.lblCreatedBy.Text = String.Format("(created by:  {0})", _
                                                   gUsr.DisplayFL)
            End If
          End If
        Else
          If xNullFunctions.iNull( _
                CType(Me.cboInspectors.SelectedItem, Common_Objects.ListItem).Value, 0, True) <> gUsr.RefID Then
            Me.lblCreatedBy.Text = String.Format("(created by:  {0})", gUsr.DisplayFL)
          End If
        End If
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Fills dgFines and totals the amounts into txtTotalFine. The total starts at the Decimal
  ''' default of zero and is written with two decimals; for example, fines of 25.5 and 10 give
  ''' "35.50". Fines are fetched only when the collection is empty.
  ''' </summary>
  Private Sub LoadFines()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      If mbDisposing = False Then

        Dim totalFineAmount As Decimal

        If mbDisposing = False Then dgFines.ClearDG()

        If curViolation IsNot Nothing Then

          If curViolation.Fines.Count = 0 Then curViolation.LoadFines()

          For Each curFine As Fine In curViolation.Fines
            Dim curRow As New DJDataGridViewRow()
            totalFineAmount = totalFineAmount + curFine.Amount

            curRow.Tag = curFine


            curRow.CreateCells(Me.dgFines, _
                                curFine.FineDate.ToShortDateString, _
                                FormatCurrency(curFine.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), _
                                curFine.Author)

          Next curFine
          ' The total is written only when curViolation is set; otherwise the previous text stays.
          Me.txtTotalFine.Text = Format(totalFineAmount, "0.00")

          If Me.mbDisposing = False Then Me.dgFines.ClearSelection()
          Me.dgFines.SetProperties()
          Me.bFinesLoaded = True
        End If
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Fills dgHearings with the date, time, location and notes of each hearing. The date and time
  ''' columns come from the same HearingDate value, so 3:05 PM appears as "3:05 PM" in the time
  ''' column.
  ''' </summary>
  Private Sub LoadHearings()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      If mbDisposing = False Then

        If mbDisposing = False Then dgHearings.ClearDG()

        If curViolation IsNot Nothing Then

          If curViolation.Hearings.Count = 0 Then curViolation.LoadHearings()

          For Each curHearing As Hearing In curViolation.Hearings
            Dim curRow As New DJDataGridViewRow()

            curRow.Tag = curHearing


            curRow.CreateCells(Me.dgHearings, _
                                curHearing.HearingDate.ToShortDateString, _
                                Format(curHearing.HearingDate, "h:mm tt"), _
                                curHearing.Location, _
                                curHearing.Notes)


          Next curHearing

          If Me.mbDisposing = False Then Me.dgHearings.ClearSelection()
          Me.dgHearings.SetProperties()
          Me.bHearingsLoaded = True

          ' New hearings are allowed for any status except Closed, and this does not check
          ' bReadOnly.
          Me.tsbNewHearing.Enabled = (Me.curViolation.Status <> Enums.ViolationStatuses.Closed)

        End If
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

  ''' <summary>
  ''' Adds each of the violation's PicRec items to lstPictures, with a wait cursor shown while
  ''' loading. DoEvents after each add lets the list repaint but can also run other events, which is
  ''' why mbDisposing is checked again after each one.
  ''' </summary>
  Private Sub LoadPictures()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      If mbDisposing = False Then

        Me.Cursor = Cursors.WaitCursor
        Me.lstPictures.Items.Clear()
        System.Windows.Forms.Application.DoEvents()

        If curViolation IsNot Nothing Then

          If curViolation.Pictures.Count = 0 Then curViolation.LoadPictures()

          ' Fetching pictures may take long enough for the form to start closing, so the flag is
          ' checked before touching the list.
          If mbDisposing = True Then Exit Sub

          For Each curAtt As Common_Objects.PicRec In curViolation.Pictures

            Me.lstPictures.Items.Add(curAtt)
            System.Windows.Forms.Application.DoEvents()

            If mbDisposing = True Then Exit Sub
          Next
          ' The first picture is selected when any exist; an empty list keeps no selection.
          If lstPictures.Items.Count > 0 Then lstPictures.SelectedIndex = 0

          ' The flag is set only when all pictures have been added; an early exit leaves
          ' bPicturesLoaded unchanged.
          Me.bPicturesLoaded = True
        End If

        Me.Cursor = Cursors.Default
        GCwrap.Collect()
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
    End Try
  End Sub

#End Region

End Class
