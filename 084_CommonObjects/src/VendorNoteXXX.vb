''' <summary>
''' Adds to the NoteXXX base a vendor ID, optional job and admin ratings and a group ID. One
''' constructor starts a blank note in the New state, and the other loads every field from a data
''' row. Save runs the SaveVendorNote procedure with the parameters from LoadDBParams and captures a
''' new ID. It then saves or deletes attached documents, raises any alert and finally any reminder.
''' The CaliberData.Data object that both constructors create serves Save and Delete, and Dispose
''' releases it.
''' </summary>
Public Class VendorNoteXXX
	Inherits NoteXXX

	Implements IDisposable

	Private mVendorID As Integer
	Private mIsJobRated As Boolean
	Private mIsAdminRated As Boolean

	Private mJobRating As Integer
	Private mAdminRating As Integer

	Private mGroupID As Integer

	Private lDT As CaliberData.Data
	''' <summary>
	''' This user ID is passed to the save procedure and to DeleteObject.
	''' </summary>
	Private mUserID As Integer
	Private disposedValue As Boolean
	''' <summary>
	''' Shows the ratings as "job / admin", with a dash for whichever is unrated. For example, job 4
	''' with no admin rating gives "4 / -", admin 3 alone gives "- / 3", and neither gives an empty
	''' string.
	''' </summary>
	Public ReadOnly Property DisplayRating() As String
		Get
			Dim sDispRating As String = ""
			If mIsJobRated Or mIsAdminRated Then
				If mIsJobRated Then
					sDispRating = mJobRating & " / "
				Else
					sDispRating = "- / "
				End If

				If mIsAdminRated Then
					sDispRating &= mAdminRating
				Else
					sDispRating &= "-"
				End If
			End If
			DisplayRating = sDispRating

		End Get
	End Property

	Public Property VendorID() As Integer
		Get
			Return mVendorID

		End Get
		Set(ByVal Value As Integer)
			mVendorID = Value
		End Set
	End Property

	Public Property IsJobRated() As Boolean
		Get
			Return mIsJobRated
		End Get
		Set(ByVal Value As Boolean)
			mIsJobRated = Value
		End Set
	End Property
	Public Property JobRating() As Integer
		Get
			Return mJobRating
		End Get
		Set(ByVal Value As Integer)
			mJobRating = Value
		End Set
	End Property

	Public Property IsAdminRated() As Boolean
		Get
			Return mIsAdminRated
		End Get
		Set(ByVal Value As Boolean)
			mIsAdminRated = Value
		End Set
	End Property
	Public Property AdminRating() As Integer
		Get
			Return mAdminRating
		End Get
		Set(ByVal Value As Integer)
			mAdminRating = Value
		End Set
	End Property

	Public Property GroupID() As Integer
		Get
			Return mGroupID
		End Get
		Set(ByVal Value As Integer)
			mGroupID = Value
		End Set
	End Property

	Public Sub New(cnString As String, wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, UserID As Integer)
		lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
		mUserID = UserID
		State = AlmeVo.Enums.ObjectStates.New
	End Sub

	''' <summary>
	''' Maps a vendor note row onto the base note fields, fixing RefType and Type to vendor and
	''' copying VendorID into RefID. Every column read here must exist in the row.
	''' </summary>
	Public Sub New(dr As DataRow, cnString As String, wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, UserID As Integer)
		lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
		mUserID = UserID
		Me.NoteID = AlmeVo.iNull(dr("VendorNoteID"))
		mVendorID = AlmeVo.iNull(dr("VendorID"))
		Me.RefType = AlmeVo.Enums.ObjectTypes.Vendor
		Me.RefID = mVendorID
		Me.CategoryID = AlmeVo.iNull(dr("CategoryID"))
		Me.Type = AlmeVo.Enums.NoteTypes.Vendor
		Me.Note = AlmeVo.sNull(dr("Note"))
		Me.NoteDate = AlmeVo.dNull(dr("NoteDate"))
		Me.InternalViewOnly = AlmeVo.bNull(dr("InternalViewOnly"))
		Me.BoardMembersOK = AlmeVo.bNull(dr("BoardMembersOK"))
		Me.AlertID = AlmeVo.iNull(dr("AlertID"))

		Me.TaskID = AlmeVo.iNull(dr("TaskID"))

		Me.AuthorID = AlmeVo.iNull(dr("AuthorID"))
		Me.Author = AlmeVo.sNull(dr("Author"))
		Me.Category = AlmeVo.sNull(dr("Category"))
		mIsJobRated = AlmeVo.bNull(dr("IsJobRated"))
		mIsAdminRated = AlmeVo.bNull(dr("IsAdminRated"))
		mJobRating = AlmeVo.iNull(dr("JobRating"))
		mAdminRating = AlmeVo.iNull(dr("AdminRating"))
		mGroupID = AlmeVo.iNull(dr("GroupID"))

		State = AlmeVo.Enums.ObjectStates.NoChange

	End Sub

	''' <summary>
	''' Builds the parameters for SaveVendorNote in a fixed order. NoteID is sent as it stands, and
	''' Save treats an ID of zero or below as not yet assigned.
	''' </summary>
	Private Function LoadDBParams() As OleDb.OleDbParameter()
		Dim dbParams As ArrayList = New ArrayList()
		With dbParams
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.NoteID, "@NoteID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mVendorID, "@VendorID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Me.Note, "@Note", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, AlmeVo.dNull(Me.NoteDate), "@NoteDate", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.InternalViewOnly, "@InternalViewOnly", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.BoardMembersOK, "@BoardMemberOK", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.AlertID, "@AlertID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.TaskID, "@TaskID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.CategoryID, "@CategoryID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.AuthorID, "@AuthorID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsJobRated, "@IsJobRated", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsAdminRated, "@IsAdminRated", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mJobRating, "@JobRating", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAdminRating, "@AdminRating", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mGroupID, "@GroupID", , Nothing))
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID", , Nothing))
			' @NewID must stay last, because Save reads the assigned ID from
			' lparams(lparams.Length - 1).
			.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, Nothing))
		End With
		LoadDBParams = CType(dbParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

	End Function


	Public Function Save(ByRef eMsg As String) As Boolean
		'saves note and any attached docs
		Dim lparams As OleDb.OleDbParameter()
		lparams = LoadDBParams()
		' On failure the message is shown to the user as well as returned through eMsg, and no
		' document, alert or reminder work runs.
		If Not lDT.ExecuteSP("SaveVendorNote", lparams, eMsg) Then
			MsgBox(eMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Save Error")
			Return False
		Else
			' Only a note without an ID takes the output value. This must come before the loop
			' below, which stamps NoteID onto new and modified documents.
			If NoteID <= 0 Then NoteID = AlmeVo.iNull(lparams(lparams.Length - 1).Value)
			Dim lDeletedDocs As ArrayList = New ArrayList()
			Dim bDocsOK As Boolean = True
			' Unchanged documents are skipped, new or modified ones are linked to this note and
			' saved, and deleted ones are removed from storage. A failure clears bDocsOK, but the
			' loop goes on with the rest.
			For Each d As DocumentXXX In Documents
				'Save the New and Dirty Documents
				Select Case d.State
					Case AlmeVo.Enums.ObjectStates.NoChange

					Case AlmeVo.Enums.ObjectStates.Modified, AlmeVo.Enums.ObjectStates.New
						d.ItemID = NoteID
						d.ItemType = AlmeVo.Enums.ObjectTypes.vendornote
						If Not d.Save(eMsg) Then bDocsOK = False
						State = AlmeVo.Enums.ObjectStates.NoChange
					Case AlmeVo.Enums.ObjectStates.Deleted
						If d.Delete(eMsg) Then lDeletedDocs.Add(d) Else bDocsOK = False

					Case Else
				End Select


			Next
			'Remove Documents which are Deleted
			For Each dRow As DocumentXXX In lDeletedDocs
				' Deleted documents leave Documents only after enumeration ends. A document whose
				' delete failed stays in the list.
				Documents.Remove(dRow)
			Next
			' A document failure returns False even though the note row is already saved, and it
			' skips the alert and the reminder.
			If Not bDocsOK Then Return False
			If Not CreateAlert(0, eMsg) Then Return False
			' A reminder is raised only when Reminder is set and ReminderDate is later than
			' AlmeVo.dNull(Nothing).
			If Reminder And ReminderDate > AlmeVo.dNull(Nothing) Then
				If Not CreateReminder(ReminderDate, eMsg) Then Return False
			End If
			Return True
		End If

	End Function
	''' <summary>
	''' Raises an alert only when at least one user or role ID is queued; lists that are empty or
	''' Nothing send nothing. Both lists are then reset, so a later call does not alert the same
	''' recipients again. An exception returns False with erMsg starting "Alert failed: ".
	''' </summary>
	Public Function CreateAlert(iClientID As Integer, ByRef erMsg As String) As Boolean
		Try
			Dim sndAlert As Boolean = False
			If UserIDs Is Nothing Then UserIDs = New List(Of Integer)
			If RoleIDs Is Nothing Then RoleIDs = New List(Of Integer)
			If UserIDs.Count > 0 Then sndAlert = True
			If RoleIDs.Count > 0 Then sndAlert = True
			If sndAlert Then
				EventFactory.Factory.RaiseNewNoteAlert(AlmeVo.Enums.ObjectTypes.Vendor, VendorID, UserIDs, RoleIDs, iClientID, NoteID, UseAlertDate, AlertDate)
			End If
			UserIDs = New List(Of Integer)
			RoleIDs = New List(Of Integer)
		Catch ex As Exception
			erMsg = "Alert failed: " & ex.Message
			Return False
		End Try
		Return True
	End Function
	Private Function CreateReminder(ByVal rDate As DateTime, ByRef erMsg As String) As Boolean
		Try
			EventFactory.Factory.RaiseNewReminderAlert(14, VendorID, "", rDate, NoteID)
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function
	''' <summary>
	''' State becomes Deleted only when the DeleteObject command succeeds; otherwise it is left
	''' unchanged.
	''' </summary>
	Public Function Delete(ByRef eMsg As String) As Boolean
		Dim sSQL As String = ""


		sSQL = "EXEC DeleteObject " & AlmeVo.iNull(AlmeVo.Enums.ObjectTypes.vendornote) & ", " & AlmeVo.iNull(NoteID) & ", " & AlmeVo.iNull(mUserID)
		If Not lDT.ExecuteSQL(sSQL, eMsg, Nothing) Then Return False
		State = AlmeVo.Enums.ObjectStates.Deleted
		Return True
	End Function
	''' <summary>
	''' The data object is released only when disposing is True, and errors while doing so are
	''' ignored. Setting disposedValue makes any later call do nothing.
	''' </summary>
	Protected Overridable Sub Dispose(disposing As Boolean)
		If Not disposedValue Then
			If disposing Then
				Try
					If lDT IsNot Nothing Then
						lDT.Dispose()
						lDT = Nothing
					End If
				Catch ex As Exception

				End Try
			End If

		End If
		disposedValue = True
	End Sub
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
End Class
