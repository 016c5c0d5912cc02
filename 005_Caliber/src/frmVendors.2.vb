' Loads and shows the vendors and the other payees for the division or client the dashboard
' currently points at, each in its own grid. LoadForm maps the passed object to a level and a
' reference ID, and it reloads only when that pair changes. The vendor query runs on bwLoad, and
' its completion handler chains straight into the other-payee load on bwOther. Both workers build
' grid rows from the background thread through the _THREADSAFE helpers, which marshal each change
' onto the UI thread. The level, refID and mSelectedPayee fields are shared between the UI thread
' and both workers.
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.Skins
Imports AlmeVo
Imports AlmeVo.xNullFunctions

Partial Public Class frmVendors
	Inherits Common_Objects.ToolboxBase

	''' <summary>
	''' Declared WithEvents so the Handles clauses below attach to whichever worker instance is
	''' assigned; a new instance is created for every load.
	''' </summary>
	Dim WithEvents bwLoad As BackgroundWorker
	Dim WithEvents bwOther As BackgroundWorker

	Private Sub frmVendors_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try

			' Detaches from the shared reload event so the factory stops calling LoadVendors on
			' this form once it is disposed.
			RemoveHandler EventFactory.Factory.ReloadVendors, AddressOf LoadVendors
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub frmVendors_Activated(sender As Object, e As EventArgs) Handles Me.GotFocus
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try

			' bIsFirst makes the selection clear only on the first focus, so later focus changes
			' keep whatever row the user picked.
			If bIsFirst Then
				dgMain.ClearSelection()
				bIsFirst = False
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Public Overrides Sub LoadInitial()
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors")

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		' The body is empty, so this override only records entry and timing.
		Try

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try

	End Sub

#Region " Refresh "
	Public Sub LoadForm(ByRef obj As Object)
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {obj})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' Skin syncing is best effort: any failure is swallowed so it cannot stop the data
			' load below.
			Try
				If dgMain.LookAndFeel.SkinName <> GridSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default).Name Then
					dgMain.LookAndFeel.SkinName = GridSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default).Name
				End If
			Catch ex As Exception

			End Try
			' The previous pair is kept so the reload below happens only when the target actually
			' changes.
			Dim lastLev As Integer = level
			Dim lastRefID As Integer = refID

			' Nothing means no filter (level -1, refID 0), a Division gives level 0 and a Client
			' gives level 1. Any other type leaves both fields unchanged, so no reload happens.
			If obj Is Nothing Then
				level = -1
				refID = 0
			Else
				If TypeOf (obj) Is Common_Objects.Division Then
					level = 0
					refID = CType(obj, Common_Objects.Division).DivisionID
				ElseIf TypeOf (obj) Is Common_Objects.Client Then
					level = 1
					refID = CType(obj, Common_Objects.Client).ClientID
				End If
			End If

			' For example, calling twice with the same Client (level 1, ClientID 42) loads once,
			' while switching to a Division reloads.
			If lastLev <> level Or lastRefID <> refID Then LoadVendors()

			LoadPermissions()

			' Invoices shows only outside Caliber Express and only for users who have the Invoices
			' role property.
			tsbInvoices.Visible = Not gCaliberExpress AndAlso SharedObjects.Globals.gUsr.CheckRoleProperty("Invoices", True)

			' Assigning needs a current client plus either the assign or the manage role property.
			tsbAssignVendor.Visible = Globals.gCore.CurrentClient IsNot Nothing And (SharedObjects.Globals.gUsr.CheckRoleProperty("Assign Client Vendors", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Vendors", True))

			' Set even when no reload happened, marking that the form has been loaded at least
			' once.
			LoadedInitial = True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub
#End Region

#Region " Load Vendors "
	Private Sub LoadVendors()
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors")

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' A load already running is asked to cancel, and the UI thread keeps pumping messages
			' while CancellationPending is true, so that worker's Invoke calls can still finish.
			If bwLoad IsNot Nothing Then
				If bwLoad.IsBusy Then

					If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
					While bwLoad.CancellationPending
						Application.DoEvents()
					End While
				End If
			End If

			dgMain.ClearDG()

			' The progress label covers the grid exactly while rows are built, and it is hidden
			' again in bwLoad_RunWorkerCompleted.
			With lblProgress
				.Location = dgMain.Location
				.Size = dgMain.Size
				.Visible = True
				.BringToFront()
			End With
			lblProgress.Refresh()

			' A fresh worker is created each time; the WithEvents field rebinds the DoWork and
			' RunWorkerCompleted handlers to it.
			bwLoad = New BackgroundWorker

			bwLoad.WorkerSupportsCancellation = True
			bwLoad.RunWorkerAsync()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			Dim strError As String = ""
			Dim strSQL As String = ""

			' A new DataSet for every run, so rows from an earlier query never mix in.
			mDS = New DataSet

			' level and refID are read here on the worker thread, as LoadForm last set them.
			strSQL = "EXEC LoadVendorsShort " & iNull(level, 1) & ", " & iNull(refID, 1)
			If DT.SelectFill(strSQL, "V", mDS, strError) Then
				e.Result = True
			Else
				If strError <> "" Then
					MsgBox(strError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Vendor Loading Error")
				End If

				e.Result = False
			End If

			' Rows are built only when the fill succeeded and the V table exists.
			If (mDS.Tables("V") IsNot Nothing) And CBool(e.Result) Then
				For Each dr As DataRow In mDS.Tables("V").Rows
					' Cancellation is checked once per row, so a superseded load stops partway
					' through and mSelectedPayee stays untouched.
					If bwLoad.CancellationPending Then Exit Sub

					Dim dgvr As New ControlsLib.DJDataGridViewRow

					Application.DoEvents()

					' The tag (the source DataRow) is set before the cells are created, and each
					' Invoke finishes before the next step runs.
					SetTag_THREADSAFE(dgMain, dgvr, dr)
					' The first column is the DBA when it is non-empty, otherwise CompanyName,
					' with " - Location" appended when a location exists. For example, DBA "",
					' CompanyName "Acme" and Location "North" give "Acme - North".
					CreateDGRow_THREADSAFE(dgMain, dgvr, {IIf(sNull(dr("DBA")) <> "", sNull(dr("DBA")), sNull(dr("CompanyName"))) & IIf(sNull(dr("Location")) <> "", " - " & sNull(dr("Location")), ""), sNull(dr("PrimaryContactName")), sNull(dr("Phone"))})
				Next

				' Reached only after every row was added, which resets the payee selection used by
				' the other-payee load.
				mSelectedPayee = 0
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' Runs on the UI thread, so the worker's exception message can be shown here.
			If e.Error IsNot Nothing Then
				MsgBox(e.Error.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Vendor Loading Error")
			End If

			dgMain.SetProperties()
			dgMain.ClearSelection()

			' The other-payee load always follows a finished vendor load, whether or not it
			' succeeded.
			LoadOtherPayees()

			lblProgress.Visible = False

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {dg})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' Called from a worker thread, the method re-invokes itself through Me.Invoke. It runs
			' again on the UI thread, where InvokeRequired is False and the grid is changed
			' directly.
			If dg.InvokeRequired Then
				Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
				Me.Invoke(d, New Object() {dg})
			Else
				dg.ClearDG()
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj As Object())
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {dg, dgvr, obj})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' Same marshalling pattern; Invoke is synchronous, so the row exists before the
			' worker's loop moves on.
			If dg.InvokeRequired Then
				Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
				Me.Invoke(d, New Object() {dg, dgvr, obj})
			Else
				dgvr.CreateCells(dg, obj)
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub SetTag_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj As Object)
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {dg, dgvr, obj})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' Failures while setting the tag are swallowed, so row creation still goes ahead
			' without it.
			Try
				If dg.InvokeRequired Then
					Dim d As New DEL_SetTag(AddressOf SetTag_THREADSAFE)
					Me.Invoke(d, New Object() {dg, dgvr, obj})
				Else
					dgvr.Tag = obj
				End If
			Catch ex As Exception

			End Try
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub
#End Region

#Region " Load Other Payees "
	Private Sub LoadOtherPayees()
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors")

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			' Same cancel-and-wait pattern as LoadVendors, applied to the other-payee worker.
			If bwOther IsNot Nothing Then
				If bwOther.IsBusy Then

					If Not bwOther.CancellationPending Then bwOther.CancelAsync()
					While bwOther.CancellationPending
						Application.DoEvents()
					End While
				End If
			End If

			' Refresh repaints the emptied grid at once; no progress overlay is shown for this
			' list.
			dgOtherPayees.ClearDG()
			dgOtherPayees.Refresh()

			bwOther = New BackgroundWorker

			bwOther.WorkerSupportsCancellation = True
			bwOther.RunWorkerAsync()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub

	Private Sub bwOther_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwOther.DoWork
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e})

		Dim stpwtch As Stopwatch = Stopwatch.StartNew
		Try
			Dim strError As String = ""
			Dim strSQL As String = ""

			' Clients and other payees are cached for the form's lifetime. Each is queried only
			' when its DataSet is missing or lacks its table, so later reloads reuse the first
			' result.
			If mDSClients Is Nothing OrElse Not mDSClients.Tables.Contains("Clients") Then
				mDSClients = New DataSet

				strSQL = "EXEC [LoadAllClients]"
				If Not DT.SelectFill(strSQL, "Clients", mDSClients, strError) Then
					MsgBox(strError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
					Exit Sub
				End If
			End If

			If mOtherPayees Is Nothing OrElse Not mOtherPayees.Tables.Contains("OP") Then
				mOtherPayees = New DataSet

				strSQL = "EXEC [LoadAllOtherPayees]"
				If Not DT.SelectFill(strSQL, "OP", mOtherPayees, strError) Then
					MsgBox(strError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
					Exit Sub
				End If
			End If

			' selDGVR is cleared first, so it points only at a row built during this pass.
			selDGVR = Nothing

			' Rows come back sorted by PayeeName with no filter, and the client filtering happens
			' below.
			Dim drs As DataRow() = mOtherPayees.Tables("OP").Select("", "PayeeName")
			For Each drOP As DataRow In drs
				If bwOther.CancellationPending Then Exit For

				Dim bShow As Boolean = False
				' At client level, shared payees (ClientID 0 or null) plus that client's own
				' payees are shown. For example, with refID 42, ClientIDs 0, 42 and 7 show the
				' first two. Every other level shows all payees.
				If level = 1 Then
					If iNull(drOP("ClientID"), 0) = 0 Or iNull(drOP("ClientID"), 0) = refID Then
						bShow = True
					End If
				Else
					bShow = True
				End If

				If bShow Then
					Dim dgvr As New ControlsLib.DJDataGridViewRow

					' Remembers the row matching the previously selected payee so it can be
					' reselected later.
					If iNull(drOP("PayeeID"), 0) = mSelectedPayee Then selDGVR = dgvr

					SetTag_THREADSAFE(dgOtherPayees, dgvr, drOP)
					' The cell values come from LoadOtherPayeeDGVR, while the tag keeps the full
					' source row.
					CreateDGRow_THREADSAFE(dgOtherPayees, dgvr, LoadOtherPayeeDGVR(drOP))
				End If
			Next
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			stpwtch.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")

		End Try
	End Sub
#End Region

End Class
