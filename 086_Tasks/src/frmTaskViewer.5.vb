' Lays out and draws the timed tasks of the daily task viewer, scrolls the schedule to the current
' quarter hour, fills the task status menu, loads or creates the user's task settings, and handles
' date changes, form load and clicks in the all-day panel. Most functions return False and put the
' error text in erMsg, while their outer Try logs unexpected exceptions through
' MethodTimeLogger.Fault and rethrows them; each method is timed with a Stopwatch that is logged
' in Finally. Drawing must run in a fixed order: size the time slots, give each timed task its
' initial dimensions, let each slot count the timed tasks, redimension, then draw. A status change
' saves the first selected task and then reloads the tasks through LoadTasks. The methods share
' mTaskList, mTimePosList, mStatusList, mSelectedDate, bScroll and bLoading.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CaliberData.Data
Imports ControlsLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TableLayout
Imports AlmeVo
Imports LoggingService

Partial Public Class frmTaskViewer
	Inherits XtraUserControl

	Private Function DrawScheduledTasks(g As Graphics, ByRef erMsg As String) As Boolean
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {g, erMsg}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				' Each time slot takes the panel's current width and a fixed height of 50 before
				' any task is laid out against the slots.
				For Each t In mTimePosList
					t.Size = New Size(pnlTasks.Width, 50)
				Next
				' All-day tasks are left out of every pass. Each timed task is given a width 25
				' pixels less than the panel, and the first task that fails stops the drawing with
				' erMsg set by the callee.
				For Each st As Task In mTaskList.FindAll(Function(c As Task) Not c.AllDay)
					If Not InitialDimension(st, pnlTasks.Width - 25, erMsg) Then
						Return False
					End If
				Next

				For Each t In mTimePosList
					' The filter runs again for each slot, so every call gets a new list of the
					' same timed tasks.
					If Not t.CountTasks(mTaskList.FindAll(Function(c As Task) Not c.AllDay), erMsg) Then
						Return False
					End If
				Next

				' Redimension runs only after every slot has counted, so it works from complete
				' counts.
				If Not Redimension(erMsg) Then
					Return False
				End If

				For Each ts As Task In mTaskList.FindAll(Function(c As Task) Not c.AllDay)
					If Not ts.DrawRectangle(g, erMsg) Then
						Return False
					End If
				Next


				pnlScheduled.Focus()
			Catch ex As Exception
				' Any exception in the drawing steps is returned as False with its message instead
				' of being thrown.
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Sub TimeScroll()  'Make the current time visible in the view port
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", False)
		Dim sw = Stopwatch.StartNew()
		Try
			Dim minutes,
				h As Integer

			h = DateTime.Now.Hour
			'Starting minute
			minutes = DateTime.Now.Minute
			' Rounds the minute up to the next multiple of 15: 07 becomes 15, 45 stays 45, and 52
			' becomes 60.
			Do While minutes Mod 15 <> 0
				minutes += 1
			Loop
			' A full hour (minute 60) is carried into the next hour by AddMinutes.
			' A match needs PosTime to carry this same 1 January 2000 date, because the full date
			' is compared, not just the time.
			Dim ts As Date = New DateTime(2000, 1, 1).AddHours(h).AddMinutes(minutes)

			If Not mTimePosList Is Nothing Then
				For Each t In mTimePosList
					' Only the first slot whose PosTime matches is used. If no slot matches, the
					' scroll position is unchanged, but the layout still runs.
					If t.PosTime = ts Then
						' Places the matching slot 50 pixels below the top of the view; for
						' example, a slot at Y = 600 scrolls to 550.
						pnlScheduled.AutoScrollPosition = New Point(0, t.Point.Y - 50)
						Exit For
					End If
				Next
				pnlScheduled.PerformLayout()
			End If
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Sub

	Public Sub SetDate(dInt As DateInterval, iValue As Integer)
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {dInt, iValue}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				' Shifts the picker's date by iValue units of dInt; for example, DateInterval.Day
				' with -1 moves back one day. A failure is shown in a message box rather than
				' thrown.
				dtpViewDate.Value = DateAdd(dInt, iValue, dtpViewDate.Value)
			Catch ex As Exception
				MsgBox(ex.Message, vbExclamation + vbOKOnly, mBrandName)
			End Try
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Sub

	Private Function LoadTaskStatuses(ByRef erMsg As String) As Boolean
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				' The list is rebuilt on each call, and a "None" status with id 0 is always first,
				' ahead of the rows from GetTaskStatuses.
				mStatusList = New List(Of TaskStatus)
				Dim tsNone As New TaskStatus(0, "None")
				mStatusList.Add(tsNone)

				Dim data As New CaliberData.Data()
				Dim ds As New DataSet()
				If Not data.ExecuteSPFill("[GetTaskStatuses]", "ts", ds, erMsg) Then
					Return False
				End If
				For Each dr As DataRow In ds.Tables("ts").Rows
					Dim ts As New TaskStatus(dr)
					mStatusList.Add(ts)
				Next

				If Not mStatusList Is Nothing Then
					If mStatusList.Count > 0 Then
						' The menu is cleared before it is refilled, so loading again does not
						' duplicate items. Each item keeps its TaskStatus in Tag for SetStatus.
						cmTaskListStatus.DropDownItems.Clear()
						For Each ts As TaskStatus In mStatusList
							Dim sSetting As New ToolStripMenuItem
							sSetting.Text = ts.Name
							sSetting.Tag = ts
							cmTaskListStatus.DropDownItems.Add(sSetting)
							AddHandler sSetting.Click, AddressOf SetStatus
						Next
						If cmTaskListStatus.HasDropDownItems Then
							cmTaskListStatus.Enabled = True
						End If
					Else
						cmTaskListStatus.Enabled = False
					End If
				End If

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Function GetTodayDate() As Date
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", False)
		Dim sw = Stopwatch.StartNew()
		Try
			' Drops the time part and returns today at midnight.
			Return New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Function GetSelectedDate() As Date
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", False)
		Dim sw = Stopwatch.StartNew()
		Try
			' Drops the time part of the picker's value and returns that day at midnight.
			Return New Date(dtpViewDate.Value.Year, dtpViewDate.Value.Month, dtpViewDate.Value.Day)
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Function GetSelectedDate(iHour As Integer, iMinute As Integer) As Date
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {iHour, iMinute}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			' iHour must be 0 to 23 and iMinute 0 to 59; otherwise the Date constructor throws,
			' and the exception is logged and rethrown.
			Return New Date(dtpViewDate.Value.Year, dtpViewDate.Value.Month, dtpViewDate.Value.Day, iHour, iMinute, 0)
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Sub SetStatus(sender As Object, e As EventArgs)
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			Dim tsMnu As ToolStripMenuItem

			If TypeOf sender Is ToolStripMenuItem Then
				tsMnu = CType(sender, ToolStripMenuItem)

				' Tag holds the TaskStatus attached in LoadTaskStatuses.
				Dim ts As TaskStatus = CType(tsMnu.Tag, TaskStatus)
				Dim bSaved As Boolean = False
				' Only the first selected task in list order receives the status. A failed save
				' shows the error and leaves without reloading.
				For Each t As Task In mTaskList
					If t.IsSelected Then
						t.Status = ts
						Dim erMsg As String = ""
						If Not t.Save(erMsg) Then
							MsgBox(erMsg, vbOKOnly + vbExclamation, mBrandName)
							Exit Sub
						Else
							bSaved = True
							Exit For
						End If
					End If
				Next
				' Tasks are reloaded only after a successful save, so with no task selected
				' nothing changes.
				If bSaved Then
					Dim erMsg As String = ""
					If Not LoadTasks(erMsg, False) Then
						MsgBox(erMsg, vbOKOnly + vbExclamation, mBrandName)
					End If
				End If
			End If
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Sub

	Private Function GetParamsForLoadTaskSettings() As OleDb.OleDbParameter()
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", False)
		Dim sw = Stopwatch.StartNew()
		Try
			' A single integer input parameter, @UserID, taken from mUserID.
			Dim arParam As New ArrayList From {
				BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0)
			}
			Return arParam.ToArray(GetType(OleDb.OleDbParameter))
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Public Function LoadTaskSettings(ByRef erMsg As String) As Boolean
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				Dim ds As New DataSet(),
					data As New CaliberData.Data()
				Dim iParam() As OleDb.OleDbParameter = GetParamsForLoadTaskSettings()
				If Not data.ExecuteSPFill("[LoadTaskSettings]", iParam, "UserSettings", ds, erMsg) Then
					Return False
				End If

				' If several rows come back, the last one wins. With no rows, default settings for
				' mUserID are created and saved at once.
				If ds.Tables("UserSettings").Rows.Count > 0 Then
					For Each dr As DataRow In ds.Tables("UserSettings").Rows
						mTaskSettings = New TaskSettings(dr)
					Next
				Else
					mTaskSettings = New TaskSettings(mUserID)
					If Not mTaskSettings.Save(erMsg) Then
						Return False
					End If
				End If
			Catch ex As Exception
				' Unlike the other methods, this puts the full exception text, including the stack
				' trace, into erMsg.
				erMsg = ex.ToString
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Function ChangeViewToSelectedDate(ByRef erMsg As String) As Boolean
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				' mSelectedDate is updated before LoadTasks runs.
				mSelectedDate = GetSelectedDate()
				If Not LoadTasks(erMsg, False) Then
					Return False
				End If
				' Scrolling to the current time happens only when the selected day is today; other
				' days keep their scroll position.
				If New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day) = mSelectedDate Then
					bScroll = True
				Else
					bScroll = False
				End If
				If bScroll Then TimeScroll()
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Function

	Private Sub frmTaskViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			' bLoading stays True if LoadForm fails, because Exit Sub skips the reset.
			bLoading = True
			Dim erMsg As String = ""
			If Not LoadForm(erMsg) Then
				MsgBox(erMsg, vbOKOnly + vbExclamation, mBrandName)
				Exit Sub
			End If
			bLoading = False
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Sub

	Private Sub pnlAllDay_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlAllDay.MouseDown
		Dim mb As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(mb, "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
		Dim sw = Stopwatch.StartNew()
		Try
			If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
				bAllDayClick = True
				' Walks backwards and removes at most one ghost task, the one nearest the end of
				' the list.
				For k As Integer = mTaskList.Count - 1 To 0 Step -1
					Dim ts As Task = CType(mTaskList(k), Task)
					If ts.GhostTask = True Then
						mTaskList.Remove(ts)
						Exit For
					End If
				Next
				' Clears the selection on every task, timed ones included, before hit-testing the
				' all-day tasks.
				For Each ts As Task In mTaskList
					ts.IsSelected = False
				Next

				Dim dDate As Date = GetSelectedDate()
				' Every all-day task on the selected date whose rectangle contains the click point
				' becomes selected, so overlapping rectangles can select more than one task.
				For Each ts As Task In mTaskList.FindAll(Function(c As Task) c.AllDay AndAlso c.ScheduledDate = dDate)
					Dim rec As Rectangle = ts.Rec
					If rec.Contains(e.X, e.Y) Then
						ts.IsSelected = True
						pnlAllDay.Focus()
					End If
				Next
			End If
			' Both panels repaint for any mouse button, even when the selection was not touched.
			pnlAllDay.Refresh()
			pnlTasks.Refresh()
		Catch ex As Exception
			MethodTimeLogger.Fault(mb, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
		End Try
	End Sub

End Class
