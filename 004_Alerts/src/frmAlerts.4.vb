' Hosts the alert list: it reads popup settings from a binary file, loads alert rows into a grid
' and hooks application-wide events that show, snooze, reload or pause alerts. The constructor
' must run LoadSettings before LoadAlerts, because LoadAlerts reads mPopupSettings.EnableAlerts.
' DisableTimers and EnableTimers keep a nesting count with a deadline. CheckOffCount, called from
' each LoadAlerts, logs and clears a count still open long past that deadline.
Imports CaliberData
Imports ControlsLib
Imports AlmeVo

Partial Public Class frmAlerts
	Inherits DevExpress.XtraEditors.XtraUserControl

	Private mLocked As Boolean = False
	Private mPopupSettingsPath As String = gUserSettingsPath & "alertsettings.bin"
	''' <summary>
	''' #1/1/2001# is the sentinel for no pending disable; EnableTimers and CheckOffCount reset to
	''' it.
	''' </summary>
	Private mLastOffDate As Date = #1/1/2001#
	''' <summary>
	''' Number of DisableTimers calls not yet matched by EnableTimers.
	''' </summary>
	Private mOffCount As Integer = 0
	Private bSessionDisabled As Boolean = False
	Private bAlertsDisabled As Boolean = False

	Public Sub New()
		InitializeComponent()

		' Order matters: LoadAlerts dereferences mPopupSettings, which only LoadSettings assigns.
		LoadSettings()
		LoadAlerts()

		AddHandler EventFactory.Factory.CloseOpenAlerts, New EventFactory.Factory.CloseOpenAlertsEventHandler(AddressOf CloseAlerts)
		AddHandler EventFactory.Factory.ReloadAlertSettings, New EventFactory.Factory.ReloadAlertSettingsEventHandler(AddressOf LoadSettings)
		AddHandler EventFactory.Factory.EnableAlertTimers, New EventFactory.Factory.EnableAlertTimersEventHandler(AddressOf EnableTimers)
		AddHandler EventFactory.Factory.DisableAlertTimers, New EventFactory.Factory.DisableAlertTimersEventHandler(AddressOf DisableTimers)

		AddHandler EventFactory.Factory.NewNoteAlert, New EventFactory.Factory.NewNoteAlertEventHandler(AddressOf NoteAlert)
		AddHandler EventFactory.Factory.NewReminderAlert, New EventFactory.Factory.NewReminderAlertEventHandler(AddressOf ReminderAlert)
		AddHandler EventFactory.Factory.OpenAlert, New EventFactory.Factory.OpenAlertEventHandler(AddressOf OpenAlert)
		AddHandler EventFactory.Factory.SetAlertSnooze, New EventFactory.Factory.SetAlertSnoozeEventHandler(AddressOf SnoozeFromDevExpress)
		AddHandler EventFactory.Factory.DisplayAlertEmailErrorReport, New EventFactory.Factory.DisplayAlertEmailErrorReportEventHandler(AddressOf DisplayAlertEmailErrorReport)

	End Sub

	<Diagnostics.DebuggerStepThrough()>
	Private Sub DisableTimers()
		Try
			' Each call moves the deadline to two hours from now, so the latest disable sets it.
			mLastOffDate = Date.Now.AddHours(2)
			mOffCount += 1
			Me.bAlertsDisabled = True
		Catch ex As Exception
		End Try
	End Sub

	<Diagnostics.DebuggerStepThrough()>
	Private Sub EnableTimers()
		Try
			mOffCount -= 1
			' Uses <= 0 so that extra Enable calls, which push the count negative, still re-enable
			' alerts.
			If mOffCount <= 0 Then
				mLastOffDate = #1/1/2001#
				Me.bAlertsDisabled = False
			End If
		Catch ex As Exception
		End Try
	End Sub

	<Diagnostics.DebuggerStepThrough()>
	Private Sub CheckOffCount()
		Try
			If mLastOffDate <> #1/1/2001# Then		'2/1/2014
				' The check adds two more hours to a deadline already set two hours ahead. A
				' disable at 10:00 stores 12:00, so the count is only written off after 14:00.
				If Date.Now > mLastOffDate.AddHours(2) Then
					If mOffCount > 0 Then
						' Write off the error since we presume an error with not setting it
						Dim strError As String = "Count: " & mOffCount.ToString
						Dim strErrMsg As String = ""
						' If logging fails, the message is shown and the count is kept, so the
						' next check tries again.
						If Not Globals.DT.InsertError(StaticObjects.Classes.Enums.ErrorLogTypes.AlertOffCount, strError, strErrMsg) Then
							MsgBox(strErrMsg, MsgBoxStyle.Exclamation)
							Exit Sub
						End If
						mOffCount = 0
						mLastOffDate = #1/1/2001#
						' Restores the flag from the saved settings rather than simply setting it
						' to False.
						Me.bAlertsDisabled = Not (mPopupSettings.EnableAlerts)
					Else
						' The count is already balanced, so only the stale deadline is cleared.
						mLastOffDate = #1/1/2001#
					End If
				End If
			End If
		Catch ex As Exception
		End Try
	End Sub


	Private Sub CloseAlerts()
	End Sub

	<Diagnostics.DebuggerStepThrough()>
	Private Sub LoadSettings()
		Try
			If System.IO.File.Exists(mPopupSettingsPath) Then
				' The binder maps type names read from the stream to types during deserialization.
				Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New PopupSettings.FileBinder}
				Using fs As New System.IO.FileStream(mPopupSettingsPath, System.IO.FileMode.Open)

					mPopupSettings = CType(bf.Deserialize(fs), PopupSettings)

					fs.Flush()
					fs.Close()
					fs.Dispose()
				End Using
			Else
				mPopupSettings = New PopupSettings
			End If

			If mPopupSettings IsNot Nothing Then
				updateAlerts.Interval = mPopupSettings.AlertInterval
				updateAlerts.Enabled = mPopupSettings.EnableAlerts
				If updateAlerts.Enabled Then
					updateAlerts.Start()
				End If

				' AutoHide is forced on, whatever was saved, before the settings are broadcast.
				mPopupSettings.AutoHide = True
				EventFactory.Factory.RaiseUpdateAlertSettings(mPopupSettings.AutoHide, mPopupSettings.VisibleLength, mPopupSettings.MaxDisplay)
			Else
				' Fallback is a 30-second poll that is enabled.
				updateAlerts.Interval = 30000
				updateAlerts.Enabled = True
			End If
		Catch ex As Exception
			' On error the earlier mPopupSettings, if any, is left in place.
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try
	End Sub

	<Diagnostics.DebuggerStepThrough()>
	Private Sub LoadAlerts()
		Try
			' Disabled alerts only stop the timer; this one load still runs.
			If Not mPopupSettings.EnableAlerts Then
				updateAlerts.Stop()
				updateAlerts.Enabled = False
			End If

			CheckOffCount()
			Dim lastDataPull As Date = #1/1/2000#
			Dim dsAlerts As New DataSet
			If GetAlerts(lastDataPull, dsAlerts) Then
				For Each drAlert As DataRow In dsAlerts.Tables("Alerts").Rows
					Dim newAlert As New Alert(drAlert)
					' Rows are skipped when the grid already holds an alert with this AlertID.
					If Not GridContainsAlert(newAlert.AlertID) Then
						Dim row As New DJDataGridViewRow
						row.Tag = newAlert

						If mLoadedAlerts Is Nothing Then mLoadedAlerts = New List(Of Alert)
						Dim al As List(Of Alert) = mLoadedAlerts.FindAll(Function(a As Alert) (a.AlertID = newAlert.AlertID))
						' Queued only if no loaded alert shares the ID and it has not been
						' displayed yet.
						If al IsNot Nothing AndAlso al.Count <= 0 And Not newAlert.IsDisplayed Then
							mLoadedAlerts.Add(newAlert)
						End If


						row.CreateCells(dgAlerts, GetParams(drAlert))
					End If
				Next
			End If
			DisplayAlerts()
			UpdateLastAlertDate()
			dgAlerts.SetProperties()
			dgAlerts.DisableSortingForColumn(colConfirmed.Index)
		Catch ex As Exception
			' Any failure here marks the session as disabled.
			bSessionDisabled = True
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try
	End Sub

	Private LastAlertDate As Date = #1/1/2001#
#Region "Screen Colors"
	Dim mTimeLaspse As Integer = 0
	Dim mBaseR As Integer = 255
	Dim mBaseG As Integer = 145
	Dim mBaseB As Integer = 0
	Dim mCurR As Integer = 0
	Dim mCurG As Integer = 0
	Dim mCurB As Integer = 0

#End Region

End Class
