' Part of the journal entry form that creates a timestamped temporary file path under the user
' settings folder and starts a 30-second timer whose tick passes that path to SaveState. It also
' lists earlier temporary files and rebuilds each file's time from its name, and provides grid
' helpers that move their work onto the control's thread with Invoke when called from another
' thread. GenerateFileName must run before the first tick, because TimerTick and SaveState read
' the mFileName and mSaveTimer fields it sets. Every method follows one wrapper: log entry, start
' a stopwatch, log and rethrow any fault, and log the elapsed time in Finally.
Imports System.Reflection
Imports DevExpress.XtraEditors.Repository
Imports LoggingService

Partial Public Class frmJournalEntryDX
	Inherits DevExpress.XtraEditors.XtraForm

	Private Sub GenerateFileName()
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", False)
		Dim sPath As String
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			sPath = ""
			' The prefix is 7 characters, followed by two-digit day and month, a four-digit year,
			' then two-digit hour, minute and second. JournalEntryFileExists slices the name at
			' exactly these offsets. Milliseconds can add two or three characters (5 gives "05",
			' 123 gives "123"), but nothing reads them back.
			sPath = "~tmp_JE" _
									& MakeTwoDigit(Date.Now.Day) _
									& MakeTwoDigit(Date.Now.Month) _
									& Date.Now.Year _
									& MakeTwoDigit(Date.Now.Hour) _
									& MakeTwoDigit(Date.Now.Minute) _
									& MakeTwoDigit(Date.Now.Second) _
									& MakeTwoDigit(Date.Now.Millisecond) _
									& ".dat"

			'extra check for Enterprise Application - Start
			If (Not System.IO.Directory.Exists(Globals.gUserSettingsPath)) Then
				' Creating the folder here means the save path and the GetFiles scan in
				' JournalEntryFileExists both have a directory to use.
				System.IO.Directory.CreateDirectory(Globals.gUserSettingsPath)
			End If
			'extra check for Enterprise Application - End
			mFileName = String.Concat(Globals.gUserSettingsPath, sPath)

			'setup a timer to save the data to a file every 30 seconds
			mSaveTimer = New Timer
			' Because this timer raises Tick, it is the Windows Forms timer, so TimerTick runs on
			' the form's thread.
			mSaveTimer.Interval = 30000   '(30 seconds)
			mSaveTimer.Enabled = True
			AddHandler mSaveTimer.Tick, AddressOf TimerTick

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Sub

	Private Sub TimerTick(sender As Object, e As EventArgs)
		'save the datasources to a file every now and then.
		'load them back on start up

		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			mSaveTimer.Enabled = False
			SaveState(mFileName)
			mSaveTimer.Enabled = True

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Sub

	''' <summary>
	''' Only a one-character result is padded: 7 becomes "07", while 12 and 123 are returned
	''' unchanged. A negative value such as -5 is already two characters, so it also stays as it is.
	''' </summary>
	Private Function MakeTwoDigit(ByVal input As Integer) As String
		'this function takes in a digit, and if it is = to 1 integer
		'then it will automatically pad 0 to the beginning of the
		'string, and return it
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {input}, False)
		Dim sNumber As String
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			sNumber = ""

			sNumber = input.ToString
			If sNumber.Length = 1 Then
				sNumber = "0" & sNumber
			End If

			Return sNumber

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' The ByRef list is always replaced with a new ArrayList, so the caller's earlier contents are
	''' dropped even when no files are found. The result is True only when at least one file was
	''' parsed.
	''' </summary>
	Private Function JournalEntryFileExists(ByRef arFiles As ArrayList) As Boolean
		'this function will check to see if a temporary
		'datasource file exists.

		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {arFiles}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			Dim fileInfo As System.IO.FileInfo
			Dim month As Integer
			Dim day As Integer
			Dim year As Integer
			Dim hour As Integer
			Dim minute As Integer
			Dim date1 As Date
			Dim newfile As JournalEntrySave

			Try
				Dim dir As New System.IO.DirectoryInfo(Globals.gUserSettingsPath)
				arFiles = New ArrayList
				For Each fileInfo In dir.GetFiles("~tmp_JE*")

					'parse the name of the file to determine which date it is.
					'we'll use this when creating our options message.
					'the name of the file is created as follows:
					'"~tmp_JE" & day & month & year & hour & minute & second & millisecond & ".dat"
					day = CInt(fileInfo.Name.Substring(7, 2))
					' The offsets match the layout built in GenerateFileName. For example,
					' characters 15-16 "14" and 17-18 "07" give 14:07. The year is read as four
					' characters starting at offset 11.
					month = CInt(fileInfo.Name.Substring(9, 2))
					year = CInt(fileInfo.Name.Substring(11, 4))
					hour = CInt(fileInfo.Name.Substring(15, 2))
					minute = CInt(fileInfo.Name.Substring(17, 2))
					' Seconds are not parsed, so every file's time is set to the start of its
					' minute. An out-of-range day or month makes the Date constructor throw, which
					' the inner catch below handles.
					date1 = New Date(year, month, day, hour, minute, 0)

					newfile = New JournalEntrySave(fileInfo.FullName, date1)
					arFiles.Add(newfile)

				Next

				If arFiles.Count > 0 Then
					Return True
				End If

			Catch ex As Exception
				'this is only best effort error handling
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
				' This catch shows a message box and returns False, so the outer fault logging
				' never sees the error. Any files added before the failure stay in arFiles even
				' though False is returned. Any file matching "~tmp_JE*" whose name is too short
				' or not numeric ends the scan here.
				Return False
			End Try

			' Reached when the folder has no matching files.
			Return False

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' Returns False when GenerateFileName has not yet created the timer. In every other path the
	''' timer is paused and then re-enabled before returning True, including when the form is
	''' read-only.
	''' </summary>
	Private Function SaveState(sSavePath As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sSavePath}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			Try
				If mSaveTimer Is Nothing Then
					Return False
				End If

				mSaveTimer.Enabled = False
				If bIsReadOnly = True Then
					'then we do not attempt to save it here!
					mSaveTimer.Enabled = True
					Return True
				End If
			Catch ex As Exception
				'this is only best effort error handling
				Return False
			End Try

			mSaveTimer.Enabled = True
			Return True

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' Disables the form and shows the wait cursor, then restores both and returns True. It returns
	''' False only if setting that busy state throws.
	''' </summary>
	Private Function LoadState(jes As JournalEntrySave) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {jes}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			Try
				'The menus are handling the items ENABLED
				Me.Enabled = False
				Me.Cursor = Cursors.WaitCursor
				Cursor.Show()
				' DoEvents lets the disabled form and wait cursor paint before the method goes on.
				Application.DoEvents()

			Catch ex As Exception
				'this is only best effort error handling
				Me.Enabled = True
				Me.Cursor = Cursors.Default
				Application.DoEvents()
				Return False
			End Try

			Me.Enabled = True
			Me.Cursor = Cursors.Default
			Application.DoEvents()
			Return True

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' Called from another thread, the method re-invokes itself through Me.Invoke, which blocks
	''' until the form's thread runs it. There InvokeRequired is False, so the assignment branch
	''' runs. A column name not found in the view is ignored.
	''' </summary>
	Private Sub SetGVColumnRepositoryItem_THREADSAFE(ByVal dg As DevExpress.XtraGrid.GridControl, gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal col As String, ByVal rpi As RepositoryItemGridLookUpEdit)
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg, gv, col, rpi}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_SetGVColumnRepositoryItem(AddressOf SetGVColumnRepositoryItem_THREADSAFE)
				Me.Invoke(d, New Object() {dg, gv, col, rpi})
			Else

				If gv.Columns(col) IsNot Nothing Then
					gv.Columns(col).ColumnEdit = rpi
				End If

			End If

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Sub

	''' <summary>
	''' The cell is cast directly, so a cell at that index that is not a combo box cell raises
	''' InvalidCastException, which is logged and rethrown.
	''' </summary>
	Private Function GetDGComboCellByIndex_THREADSAFE(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal colIndex As Integer) As DataGridViewComboBoxCell
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg, dgrow, colIndex}, False)
		Dim dco As DataGridViewComboBoxCell
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			' When marshalled, the value returned by Invoke is the result of the nested call on
			' the form's thread, cast back to the cell type.
			If dg.InvokeRequired Then
				Dim d As New DEL_GetDGComboCellByIndex(AddressOf GetDGComboCellByIndex_THREADSAFE)
				dco = CType(Me.Invoke(d, New Object() {dg, dgrow, colIndex}), DataGridViewComboBoxCell)
			Else
				dco = CType(dgrow.Cells(colIndex), DataGridViewComboBoxCell)
			End If

			Return dco

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	Private Function GetDGColumn_THREADSAFE(ByVal dg As DataGridView, colname As String) As DataGridViewColumn
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg, colname}, False)
		Dim c As DataGridViewColumn
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_GetDGColumn(AddressOf GetDGColumn_THREADSAFE)
				c = CType(Me.Invoke(d, New Object() {dg, colname}), DataGridViewColumn)
			Else
				' The grid's column collection returns Nothing for an unknown name. Callers must
				' check for it.
				c = dg.Columns(colname)
			End If

			Return c

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	Private Function GetDGColumnName_THREADSAFE(ByVal dg As DataGridView, ByVal dgc As DataGridViewColumn) As String
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg, dgc}, False)
		Dim sName As String
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_GetDGColumnName(AddressOf GetDGColumnName_THREADSAFE)
				sName = CType(Me.Invoke(d, New Object() {dg, dgc}), String)
			Else
				' Reading Name on the grid's thread keeps the property access on the thread that
				' owns the control.
				sName = dgc.Name
			End If

			Return sName

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	Private Function GetDGColumnIndex_THREADSAFE(ByVal dg As DataGridView, ByVal colName As String) As Integer
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg, colName}, False)
		Dim iIndex As Integer
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_GetDGColumnIndex(AddressOf GetDGColumnIndex_THREADSAFE)
				iIndex = CType(Me.Invoke(d, New Object() {dg, colName}), Integer)
			Else
				' An unknown column name gives Nothing here, so reading Index throws
				' NullReferenceException, which is logged and rethrown.
				iIndex = dg.Columns(colName).Index
			End If

			Return iIndex

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' Both branches return the same grid reference. Marshalling only decides which thread performs
	''' the access.
	''' </summary>
	Private Function GetDG_THREADSAFE(ByVal dg As DataGridView) As DataGridView
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg}, False)
		Dim dg2 As DataGridView
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_GetDG(AddressOf GetDG_THREADSAFE)
				dg2 = CType(Me.Invoke(d, New Object() {dg}), DataGridView)
			Else
				dg2 = dg
			End If

			Return dg2

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' The result is the grid's own live Rows collection, so any later use of it runs on the
	''' caller's thread without further marshalling.
	''' </summary>
	Private Function GetDGRows_THREADSAFE(ByVal dg As DataGridView) As DataGridViewRowCollection
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg}, False)
		Dim oRows As DataGridViewRowCollection
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_GetDGRows(AddressOf GetDGRows_THREADSAFE)
				oRows = CType(Me.Invoke(d, New Object() {dg}), DataGridViewRowCollection)
			Else
				oRows = dg.Rows
			End If

			Return oRows

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Function

	''' <summary>
	''' The read-only flag is set on the column object passed in, and the grid is used only to
	''' decide whether to marshal.
	''' </summary>
	Private Sub SetDGColumnReadOnly_THREADSAFE(ByVal dg As DataGridView, col As DataGridViewColumn, bReadOnly As Boolean)
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dg, col, bReadOnly}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try

			If dg.InvokeRequired Then
				Dim d As New DEL_SetDGColumnReadOnly(AddressOf SetDGColumnReadOnly_THREADSAFE)
				Me.Invoke(d, New Object() {dg, col, bReadOnly})
			Else
				col.ReadOnly = bReadOnly
			End If

		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
		End Try
	End Sub


End Class
