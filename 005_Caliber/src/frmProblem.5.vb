' Loads a maintenance problem's related records into this form: the actions and letters grids, the
' picture and voice-recording lists, the next notice template with its deadline, a new work order
' number, and the knowledge-base items for a chosen category. It also handles the two save
' buttons. Every method wraps its body in the same timing pattern: MethodTimeLogger.Enter, a
' Stopwatch, Fault plus rethrow on error, and a Finally that logs elapsed milliseconds. The
' methods share form state: curProblem, curClient and curGroup are read, mbDisposing is checked
' often so work stops while the form is closing, and flags such as bActionsLoaded record that a
' load finished. LoadActions calls LoadLetters only when bUseNewProcess is set, after the actions
' are loaded, because LoadLetters reads curProblem.Actions.
Imports System.Reflection
Imports Caliber.Integrations
Imports AlmeVo

Partial Public Class frmProblem
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Subs"

	''' <summary>
	''' Fills dgLetters from the LoadLettersForViolationsAndWorkOrders stored procedure. The inner
	''' Try catches every error and shows it in a message box, so a failed load is reported to the
	''' user and not passed up to LoadActions.
	''' </summary>
	Private Sub LoadLetters()

		' GetMethod finds the non-public instance method by its name string, and the empty Type
		' array selects the overload with no parameters, so the string must stay in step with the
		' method name.
		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("LoadLetters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try

			Try

				' Exit Try leaves only the inner block, so the outer Finally still stops the
				' stopwatch and logs the time.
				If Me.mbDisposing Then Exit Try

				If Not mbDisposing Then dgLetters.ClearDG()

				Dim actionLetters As New List(Of ActionLetter)
				Dim ErrMsg As String = ""
				Dim ActionsDS As DataSet

				' 5. Pull all action letters on this workorder and set the template name
				ActionsDS = New DataSet
				Dim params As New ArrayList
				' Both values go in as integer input parameters: the maintenance-problem object
				' type as @RefType and the current problem's ID as @RefID.
				params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.Enums.ObjectTypes.MaintenanceProblem, "@RefType", ParameterDirection.Input, 0))
				params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.curProblem.ProblemID, "@RefID", ParameterDirection.Input, 0))
				If Me.mbDisposing Then Exit Try
				' On failure ErrMsg holds the message to show, and loading stops with the grid
				' already cleared.
				If Not Globals.DT.ExecuteSPFill("[LoadLettersForViolationsAndWorkOrders]", params.ToArray(GetType(OleDb.OleDbParameter)), "Letters", ActionsDS, ErrMsg) Then
					MessageBox.Show(ErrMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Exit Try
				End If

				' Go through the returned rows
				If Me.mbDisposing Then Exit Try
				' Each returned row becomes one ActionLetter, and the letters keep the order the
				' procedure returned them in.
				For Each dr As DataRow In ActionsDS.Tables("Letters").Rows
					If Me.mbDisposing Then Exit Try
					' Create a new action letter
					Dim letter As New ActionLetter(dr)
					' Add letter to list
					actionLetters.Add(letter)
				Next

				' If we have actions, then no need to go through the letter list since we already have those
				If Me.curProblem.Actions.Count > 0 Then

					' Go through list of actions and compare it to the returned Action Letters
					For Each aa As Common_Objects.ProblemAction In Me.curProblem.Actions

						' The lambda below reads this local, and FindAll runs at once, so each
						' search matches the action of the current pass.
						Dim aactId = aa
						' FindAll gives an empty list when no letter has this action's ID, so the
						' inner loop then does nothing.
						Dim letters = actionLetters.FindAll(Function(k) k.ProblemActionID = aactId.ID)

						If letters IsNot Nothing Then

							' If the IDs match...
							For Each letter In letters

								' Only reprinted work orders get a suffix: template "Initial
								' Notice" becomes "Initial Notice (resent from archive)" when the
								' action text contains "from archive", otherwise "Initial Notice
								' (resent)". All other action types leave the name unchanged.
								letter.TemplateName &= IIf(aactId.ActionType = Enums.MaintenanceActions.ReprintedWorkOrder, " (resent" & IIf(aactId.Action.Contains("from archive"), " from archive", "") & ")", "")

							Next

						End If

					Next

				End If

				If actionLetters.Count > 0 Then
					For Each Letter In actionLetters
						If Me.mbDisposing Then Exit Try
						Dim dgr_ As New ControlsLib.DJDataGridViewRow
						' Columns are action date, template name and user, and the Tag on the next
						' line carries the ActionLetter with its row.
						dgr_.CreateCells(Me.dgLetters, Letter.ActionDate, Letter.TemplateName, Letter.Username)
						dgr_.Tag = Letter
					Next
				End If

			Catch ex As Exception
				' Shows any load error and ends the method normally, so callers continue as if the
				' load had finished.
				MessageBox.Show(ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Try
			End Try

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("LoadLetters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("LoadLetters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Sub

	''' <summary>
	''' Fills dgActions from curProblem.Actions and builds the letters grid in one of two ways. In
	''' the old process, letter rows come straight from printed and reprinted work-order actions. In
	''' the new process, LoadLetters is called once the actions are loaded. bActionsLoaded is set
	''' only when the whole method runs through; an early exit for disposing or for a missing
	''' problem leaves it unchanged.
	''' </summary>
	Private Sub LoadActions()

		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("LoadActions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try

			If Me.mbDisposing Then Exit Try

			If Not Me.mbDisposing Then Me.dgActions.ClearDG()

			' In the new process dgLetters is cleared by LoadLetters itself.
			If Not Me.bUseNewProcess Then
				If Not Me.mbDisposing Then Me.dgLetters.ClearDG()
			End If

			If Me.curProblem Is Nothing Then Exit Try

			' Actions are fetched only when the list is empty, so a cached list is reused, and a
			' problem with no actions queries again on each call.
			If Me.curProblem.Actions.Count = 0 Then Me.curProblem.LoadActions()

			For Each pa As Common_Objects.ProblemAction In Me.curProblem.Actions
				Dim dgr As New ControlsLib.DJDataGridViewRow
				If Me.mbDisposing Then Exit Try
				dgr.Tag = pa
				dgr.CreateCells(Me.dgActions, pa.ActionDateString, pa.Action, pa.Author)
				If Not Me.bUseNewProcess Then
					If pa.ActionType = Enums.MaintenanceActions.PrintedWorkOrder Or pa.ActionType = Enums.MaintenanceActions.ReprintedWorkOrder Then
						Dim dgrActLetter As New ControlsLib.DJDataGridViewRow
						dgrActLetter.Tag = pa
						' Uses the same suffix rule as LoadLetters: a reprint from archive shows
						' "(resent from archive)", any other reprint shows "(resent)".
						dgrActLetter.CreateCells(Me.dgLetters, pa.ActionDateString, pa.TemplateName & IIf(pa.ActionType = Enums.MaintenanceActions.ReprintedWorkOrder, " (resent" & IIf(pa.Action.Contains("from archive"), " from archive", "") & ")", ""), pa.Author)
					End If
				End If
			Next

			' Load letters (new process)
			If Me.bUseNewProcess Then
				Me.LoadLetters()
			End If

			' Clearing the selection leaves no row highlighted when the grids first show.
			If Not Me.mbDisposing Then Me.dgActions.ClearSelection()
			If Not Me.mbDisposing Then Me.dgLetters.ClearSelection()

			Me.dgActions.SetProperties()
			Me.dgLetters.SetProperties()

			Me.bActionsLoaded = True

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("LoadActions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("LoadActions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Sub

	''' <summary>
	''' Lists the problem's pictures, fetching them only when the cached list is empty, and selects
	''' the first one. Application.DoEvents after each add keeps the form responsive. It can also
	''' let the form start closing, which is why mbDisposing is checked right after each add.
	''' </summary>
	Private Sub LoadPictures()

		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("LoadPictures", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try

			If Me.mbDisposing Then Exit Try

			Cursor = Cursors.WaitCursor
			Me.lstPictures.Items.Clear()
			' Lets the cleared list repaint before a load that may be slow.
			Application.DoEvents()

			If Me.curProblem IsNot Nothing Then

				If Me.curProblem.Pictures.Count = 0 Then Me.curProblem.LoadPictures()

				If Me.mbDisposing Then Exit Try

				For Each vp As Common_Objects.PicRec In Me.curProblem.Pictures
					Me.lstPictures.Items.Add(vp)
					Application.DoEvents()
					If Me.mbDisposing Then Exit Try
				Next

				If Me.lstPictures.Items.Count > 0 Then
					Me.lstPictures.SelectedIndex = 0
				End If

				' Set only when a problem exists and every picture was added; an exit for
				' disposing skips it.
				bPicturesLoaded = True

			End If

			Me.Cursor = Cursors.Default
			GCWrap.Collect()

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("LoadPictures", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			' Restores the cursor also on the paths that skip the reset above: an early Exit Try
			' or an exception.
			Me.Cursor = Cursors.Default
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("LoadPictures", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Sub

	''' <summary>
	''' Same pattern as LoadPictures, without the wait cursor: recordings are fetched only when the
	''' cached list is empty, added one by one with DoEvents, and the first is selected.
	''' </summary>
	Private Sub LoadVoiceRecordings()

		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("LoadVoiceRecordings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try

			If Me.mbDisposing Then Exit Try

			Me.lstRecs.Items.Clear()
			Application.DoEvents()

			If Me.curProblem Is Nothing Then Exit Try
			If Me.mbDisposing Then Exit Try
			If Me.curProblem.VoiceRecordings.Count = 0 Then Me.curProblem.LoadVoiceRecordings()

			For Each vr As Common_Objects.PicRec In Me.curProblem.VoiceRecordings
				Me.lstRecs.Items.Add(vr)
				Application.DoEvents()
				If Me.mbDisposing Then Exit Try
			Next

			If Me.lstRecs.Items.Count > 0 Then Me.lstRecs.SelectedIndex = 0

			Me.bVoiceRecordingsLoaded = True

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("LoadVoiceRecordings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("LoadVoiceRecordings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Sub

	''' <summary>
	''' Picks the next notice template and deadline from the problem's history. It scans actions in
	''' list order, and the first LetterSent action whose template is found in cboTemplates decides
	''' the result and is returned. Without such a match it falls back to the first template and the
	''' problem date. It sets cboTemplates, dpDeadlineDate, DeadlineDate and bIsPastDue as side
	''' effects.
	''' </summary>
	Private Function GetLastNotificationDateAndSetNextAction() As Date

		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("GetLastNotificationDateAndSetNextAction", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try

			If Me.curProblem IsNot Nothing Then

				' ProcessDate holds dNull's null-date value and is compared against that same
				' value below.
				Dim ProcessDate As Date = xNullFunctions.dNull(Nothing, 0, True)

				If Me.curProblem.Actions.Count = 0 Then Me.curProblem.LoadActions()

				' Loop through Actions
				For Each pa As Common_Objects.ProblemAction In Me.curProblem.Actions

					' Only look at Notices
					If pa.ActionType = Enums.MaintenanceActions.LetterSent Then

						' The search runs from index Count-2 down to 0, so the last template is
						' never matched. With four templates (0 to 3), a match at 0 selects 1, a
						' match at 1 selects 2, and a match at 2 stays at 2.
						For j As Integer = Me.cboTemplates.Items.Count - 2 To 0 Step -1

							Dim t = DirectCast(Me.cboTemplates.Items(j), ProblemActionShort)

							If t.TemplateName = pa.TemplateName Then

								' Try to set the next template
								If j < Me.cboTemplates.Items.Count - 2 Then
									' Set to the template after the one we just found
									Me.cboTemplates.SelectedIndex = j + 1
								Else
									Me.cboTemplates.SelectedIndex = j
								End If

								If ProcessDate <> xNullFunctions.dNull(Nothing, 0, True) Then
									Me.dpDeadlineDate.Value = ProcessDate.ToShortDateString
								Else
									' The deadline is the sent date plus the matched template's
									' FollowUpDays. Index j is read, not the newly selected
									' template: a letter sent on the 1st with 14 follow-up days
									' gives the 15th.
									Me.dpDeadlineDate.Value = DateAdd(DateInterval.Day, DirectCast(Me.cboTemplates.Items(j), ProblemActionShort).FollowUpDays, pa.ActionDate)
								End If

								' Set the next action date
								Me.DeadlineDate = Me.dpDeadlineDate.Value.ToShortDateString

								Me.dpDeadlineDate.Enabled = True

								' Set the is past due flag
								If Me.dpDeadlineDate.Value.ToShortDateString <= Today.Date Then
									' Past due when the deadline is today or earlier.
									Me.bIsPastDue = True
								Else
									Me.bIsPastDue = False
								End If

								' Return the date of the first notice
								Return pa.ActionDate

							End If

						Next

					End If

				Next

			End If

			' No sent letter matched, so with more than one template the first one is offered,
			' with its deadline at the problem date. With one template or none, the picker is set
			' to today and disabled.
			If Me.cboTemplates.Items.Count > 1 Then
				' Set to 'Initial Notice' as this is the first action
				Me.cboTemplates.SelectedIndex = 0
				Me.dpDeadlineDate.Value = If(Me.curProblem IsNot Nothing, Me.curProblem.ProblemDate(), Today)
				Me.dpDeadlineDate.Enabled = True
			Else
				Me.dpDeadlineDate.Value = Today
				Me.dpDeadlineDate.Enabled = False
			End If

			' Set the Deadline Date
			Me.DeadlineDate = Me.dpDeadlineDate.Value.ToShortDateString

			' Set Past Due flag
			Me.bIsPastDue = False

			' In this fallback, the problem date is returned in place of a notice date, or today
			' when no problem is loaded.
			Return If(Me.curProblem IsNot Nothing, Me.curProblem.ProblemDate, Today)

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("GetLastNotificationDateAndSetNextAction", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("GetLastNotificationDateAndSetNextAction", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Function

#End Region

#Region "Work Order Subs"
	''' <summary>
	''' Asks the GetNextWorkOrderNumber procedure for a number built from client code, group code,
	''' client ID and the current year. WONum starts empty, and the Boolean result and Err are not
	''' examined, so the caller gets whatever the call left in WONum.
	''' </summary>
	Private Function GetNewWorkOrderNumber() As String

		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("GetNewWorkOrderNumber", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			Dim WONum As String = ""
			Dim Err As String = ""
			Dim sql = ""

			' Each value is formatted through xNullFunctions before it is placed into the EXEC
			' text.
			sql = String.Format("EXEC GetNextWorkOrderNumber {0}, {1}, {2}, {3}", xNullFunctions.sNull(Me.curClient.Code, 1, True), xNullFunctions.sNull(Me.curGroup.Code, 1, True), xNullFunctions.iNull(Me.curClient.ClientID, 1, True), xNullFunctions.iNull(Now.Year, 1, True))

			Globals.DT.SelectScalarString(sql, WONum, Err)

			Return WONum

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("GetNewWorkOrderNumber", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("GetNewWorkOrderNumber", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Function

	''' <summary>
	''' Refills cboItems with the knowledge-base items of the selected category for the current
	''' client, and selects the first item. It reads curProblem and curClient, so both must be set
	''' before a category is chosen.
	''' </summary>
	Private Sub cboCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategories.SelectedIndexChanged
		'This will now populate the items in the list

		' get all the items in the selected category that this client has
		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("cboCategories_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try

			If Me.cboCategories.SelectedItem Is Nothing Then Exit Try
			Dim err = ""
			Dim Items As New DataSet
			Dim sql As String

			Me.cboItems.Items.Clear()

			sql = String.Format("EXEC LoadClientKBItems {0}, {1}", AlmeVo.xNullFunctions.iNull(DirectCast(Me.cboCategories.SelectedItem, Common_Objects.KBCategory).KBCatID, 1, True), AlmeVo.xNullFunctions.iNull(Me.curClient.ClientID, 1, True))

			Dim dr As DataRow
			Dim i As Common_Objects.KBItem
			Dim bAdd As Boolean

			' If the query fails, the error is shown and cboItems stays empty.
			If Not Globals.DT.SelectFill(sql, "KBI", Items, err) Then MessageBox.Show(err, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Try

			For Each dr In Items.Tables("KBI").Rows
				' A row passes when it is assigned, and it is either active or is the problem's
				' current item. For example, an inactive item passes only when its KBItemID equals
				' curProblem.KBItemID, so an existing problem keeps showing its retired item.
				If Not AlmeVo.xNullFunctions.bNull(dr("Inactive"), 0, True) Or Me.curProblem.KBItemID = xNullFunctions.iNull(dr("KBItemID"), 0, True) Then
					If AlmeVo.xNullFunctions.bNull(dr("Assigned"), 0, True) Then
						i = New Common_Objects.KBItem(dr)
						bAdd = True

						' Applies the same inactive rule again, to the flag the KBItem constructor
						' read from the row.
						If i.Inactive = True Then
							If Me.curProblem.KBItemID <> i.KBItemID Then
								bAdd = False
							End If
						End If
						If bAdd = True Then
							Me.cboItems.Items.Add(i)
						End If
					End If
				End If
			Next

			If Me.cboItems.Items.Count > 0 Then
				Me.cboItems.SelectedIndex = 0
			End If

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("cboCategories_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("cboCategories_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Sub

	''' <summary>
	''' Handles both Save and Save and Close. mClickedSave is set before saving. When SaveProblem
	''' succeeds and the sender was Save and Close, the Cancel button's click is raised in code, so
	''' closing goes through Cancel's handling.
	''' </summary>
	Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click, btnSaveAndClose.Click

		LoggingService.MethodTimeLogger.Enter(GetType(frmProblem).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)

		Dim sw As Stopwatch = Stopwatch.StartNew

		Try
			Me.mClickedSave = True
			If Me.SaveProblem(False) Then
				If sender Is Me.btnSaveAndClose Then Me.btnCancel.PerformClick()
			End If

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmProblem).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmProblem).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
		End Try

	End Sub

#End Region

End Class
