' Represents one picture or recording record in the PicsAndRecs table. The file bytes are stored
' as a BLOB and cached on disk in a PicRecs folder under the user settings path. The DataRow
' constructor loads the metadata and, when PicRecs.ini does not list the file at the same version,
' downloads the BLOB and writes it to the cache. Save writes the metadata through SavePicRec; for
' a new record it then takes the new ID from the last parameter and uploads the bytes under that
' ID.
Imports AlmeVo
Imports kwImageGallery
Imports SharedObjects
Imports StaticObjects
Imports StaticObjects.Classes.UnifiedUserSettingsPath

Public Class PicRec
	Private mPicRecID As Integer
	Private mType As PicRecTypes
	Private mRefID As Integer
	Private mRefType As ReferenceTypes
	Private mFilename As String = ""
	Private mCaption As String = ""
	Private mDisplayOrder As Integer
	Private mVersion As DateTime
	Private mAuthor As String = ""
	Private mPath As String = ""
	''' <summary>
	''' Usually Nothing. Downloads, Copy and Save fill it; a successful upload or cache write clears
	''' it.
	''' </summary>
	Private mBin() As Byte
	Private mUploadPicRec As Boolean = False
	''' <summary>
	''' Its getter creates an empty Picture on first read. After that, UploadFile takes the Picture
	''' branch.
	''' </summary>
	Private mPicture As kwImageGallery.Picture
	Private mState As Enums.ObjectStates = Enums.ObjectStates.NoChange

	''' <summary>
	''' PicRecID and RefID stay 0 and State is New, so saving the copy inserts a new record. When
	''' this object has no bytes, they are first downloaded into it, and the same array is given to
	''' the copy. A failed download leaves Bin as Nothing.
	''' </summary>
	Public Function Copy() As PicRec
		Dim newObj As New PicRec With {
			.Type = mType,
			.RefType = mRefType,
			.Filename = mFilename,
			.Caption = mCaption,
			.DisplayOrder = mDisplayOrder,
			.Version = mVersion,
			.Author = mAuthor,
			.Path = mPath
		}
		With newObj
			If mBin Is Nothing Then
				Dim temp As String = ""
				DownloadFile(temp)
			End If
			.Bin = mBin
		End With
		Return newObj
	End Function

	''' <summary>
	''' The copy's PicRecID is 0, so Save takes the new-record path: a fresh filename, a new ID and
	''' an upload. newPicRec is set even when Save fails.
	''' </summary>
	Public Function Duplicate(iRefID As Integer, ByRef newPicRec As PicRec, ByRef eMsg As String) As Boolean
		newPicRec = Me.Copy
		With newPicRec
			.RefID = iRefID
			Return .Save(eMsg)
		End With
	End Function

	Public Property PicRecID() As Integer
		Get
			Return mPicRecID
		End Get
		Set(ByVal Value As Integer)
			mPicRecID = Value
		End Set
	End Property

	Public Property Author() As String
		Get
			Return mAuthor
		End Get
		Set(ByVal Value As String)
			mAuthor = Value
		End Set
	End Property

	Public Property Path() As String
		Get
			Return mPath
		End Get
		Set(ByVal Value As String)
			mPath = Value
		End Set
	End Property

	Public Property Type() As PicRecTypes
		Get
			Return mType
		End Get
		Set(ByVal Value As PicRecTypes)
			mType = Value
		End Set
	End Property

	Public Property RefID() As Integer
		Get
			Return mRefID
		End Get
		Set(ByVal Value As Integer)
			mRefID = Value
		End Set
	End Property

	Public Property RefType() As ReferenceTypes
		Get
			Return mRefType
		End Get
		Set(ByVal Value As ReferenceTypes)
			mRefType = Value
		End Set
	End Property

	Public Property Filename() As String
		Get
			Return mFilename
		End Get
		Set(ByVal Value As String)
			mFilename = Value
		End Set
	End Property

	Public Property Caption() As String
		Get
			Return mCaption
		End Get
		Set(ByVal Value As String)
			mCaption = Value
		End Set
	End Property

	Public Property DisplayOrder() As Integer
		Get
			Return mDisplayOrder
		End Get
		Set(ByVal Value As Integer)
			mDisplayOrder = Value
		End Set
	End Property

	Public Property Bin() As Byte()
		Get
			Return mBin
		End Get
		Set(ByVal Value As Byte())
			mBin = Value
		End Set
	End Property

	Public Property Version() As DateTime
		Get
			Return mVersion
		End Get
		Set(ByVal Value As DateTime)
			mVersion = Value
		End Set
	End Property

	Public Property UploadPicRec() As Boolean
		Get
			Return mUploadPicRec
		End Get
		Set(ByVal Value As Boolean)
			mUploadPicRec = Value
		End Set
	End Property

	Public Property Picture() As kwImageGallery.Picture
		Get
			If mPicture Is Nothing Then
				mPicture = New kwImageGallery.Picture()
			End If
			Return mPicture
		End Get
		Set(ByVal Value As kwImageGallery.Picture)
			mPicture = Value
		End Set
	End Property

	Public Property State() As Enums.ObjectStates
		Get
			Return mState
		End Get
		Set(ByVal Value As Enums.ObjectStates)
			mState = Value
		End Set
	End Property

	Public Overrides Function ToString() As String
		Return mFilename
	End Function


	Public Sub New()
		mState = Enums.ObjectStates.New
	End Sub

	Public Sub New(ByVal dr As DataRow)
		mPicRecID = xNullFunctions.iNull(dr("PicRecID"), 0, True)
		mType = CType(xNullFunctions.iNull(dr("PicRecType"), 0, True), PicRecTypes)
		mRefID = xNullFunctions.iNull(dr("RefID"), 0, True)
		mRefType = CType(xNullFunctions.iNull(dr("RefType"), 0, True), ReferenceTypes)
		mFilename = xNullFunctions.sNull(dr("Filename"), 0, True)
		mCaption = xNullFunctions.sNull(dr("Caption"), 0, True)
		mDisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"), 0, True)
		mVersion = xNullFunctions.dNull(dr("Version"), 0, True)
		mAuthor = xNullFunctions.sNull(dr("Author"), 0, True)
		mState = Enums.ObjectStates.NoChange

		' The placeholder name is the current time with spaces, slashes, colons and am/pm removed.
		' Its prefix comes from the type, or from the reference type when the type is neither
		' Picture nor Recording.
		If mFilename = "" Then
			Dim dtDateTime As DateTime = Now
			Dim strTempFileName As String = dtDateTime.ToString.ToLower.Replace(" ", "").Replace("/", "").Replace("am", "").Replace("pm", "").Replace(":", "")
			If mType = PicRecTypes.Picture Then
				mFilename = "Picture" & strTempFileName & ".jpg"
			ElseIf mType = PicRecTypes.Recording Then
				mFilename = "Recording" & strTempFileName & ".wav"
			Else
				If (mRefType = ReferenceTypes.Unit) Then
					mFilename = "Unit" & strTempFileName & ".jpg"
				Else
					mFilename = "Common Area" & strTempFileName & ".jpg"
				End If
			End If
			mState = Enums.ObjectStates.Modified
			' The name only resolves to whole seconds, so the pause keeps the next row built from
			' getting the same name.
			System.Threading.Thread.Sleep(1000)
		End If

		'Copy file to Temp directory if not already here
		If PicRecVersionIsCurrent(mFilename, mVersion) = False Then
			Dim tempStr As String = ""
			If DownloadFile(tempStr) = True Then
				SaveFile()
				' SaveFile clears Bin only after a successful write, so the version is recorded
				' only when the cache file was written.
				If mBin Is Nothing Then UpdatePicRecVersion(mFilename, mVersion)
			End If
		End If

	End Sub

	Private Function LoadDBParams() As OleDb.OleDbParameter()
		Dim prmArray As New ArrayList()

		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPicRecID, "@PicRecID", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mType, "@PicRecType", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFilename, "@Filename", ParameterDirection.Input, 200))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(mCaption, 0, True), "@Caption", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mVersion, 0, True), "@Version", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAuthor, "@Author", ParameterDirection.Input, 100))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
		prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

		Return DirectCast(prmArray.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())


	End Function

	''' <summary>
	''' Takes bytes from the first source present: Picture, re-encoded as JPEG; then Bin as it is;
	''' then the file at Path. That file is re-encoded as JPEG when Filename ends in .jpg and read
	''' raw otherwise. The upload is keyed by PicRecID, so the record must already exist. Bin is
	''' cleared only on success.
	''' </summary>
	Public Function UploadFile(ByRef eMsg As String) As Boolean

		If mPicture IsNot Nothing Then
			Dim ms As New IO.MemoryStream()
			mPicture.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
			mBin = ms.ToArray()
			ms.Close()
			ms.Dispose()
			ms = Nothing
			GCwrap.Collect()

			If Globals.DT.UploadObject(mBin, "PicsAndRecs", "PicRecID", "PicRecBLOB", mPicRecID, eMsg) = False Then Return False
		ElseIf mBin IsNot Nothing Then
			If Globals.DT.UploadObject(mBin, "PicsAndRecs", "PicRecID", "PicRecBLOB", mPicRecID, eMsg) = False Then Return False
		ElseIf mPath <> "" Then
			If mFilename.ToLower.EndsWith(".jpg") Then
				Dim bmp As New Bitmap(mPath)
				Dim ms As New IO.MemoryStream()
				' The .jpg test above used the old Filename, not the extension of Path.
				mFilename = mPath.Substring(mPath.LastIndexOf("\") + 1)
				bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
				bmp.Dispose()
				mBin = ms.ToArray()
				ms.Close()
				ms.Dispose()
				ms = Nothing
				GCwrap.Collect()
			Else
				Dim fstr As New IO.FileStream(mPath, IO.FileMode.Open, IO.FileAccess.Read)
				ReDim mBin(CType(fstr.Length, Integer) - 1)
				fstr.Read(mBin, 0, fstr.Length)
				fstr.Close()
				fstr.Dispose()
				fstr = Nothing
				GCwrap.Collect()
			End If

			If Globals.DT.UploadObject(mBin, "PicsAndRecs", "PicRecID", "PicRecBLOB", mPicRecID, eMsg) = False Then Return False
		Else
			eMsg = "File does not exist."
			Return False
		End If

		mBin = Nothing
		GCwrap.Collect()

		Return True
	End Function

	''' <summary>
	''' DownloadObject fills Bin by reference with the BLOB keyed by PicRecID. Any exception becomes
	''' False, with its message in eMsg.
	''' </summary>
	Public Function DownloadFile(ByRef eMsg As String) As Boolean
		Try
			If Globals.DT.DownloadObject(mBin, "PicsAndRecs", "PicRecID", "PicRecBLOB", mPicRecID, eMsg) = False Then
				Return False
			Else
				Dim str As New IO.MemoryStream()
				str.Write(mBin, 0, mBin.Length)
				str.Close()
				str.Dispose()
				str = Nothing
				GCwrap.Collect()
			End If
		Catch ex As Exception
			eMsg = ex.Message
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' The settings path is joined by plain concatenation, so it must end with a separator. The
	''' folder is created even when Filename is empty. Write errors are swallowed and leave Bin set,
	''' which the DataRow constructor uses to tell whether the write succeeded.
	''' </summary>
	Public Sub SaveFile()
		Dim strTempDir As String = gUnifiedUserSettingsPath
		If Not IO.Directory.Exists(strTempDir & "PicRecs") Then IO.Directory.CreateDirectory(strTempDir & "PicRecs")
		Dim picStr As IO.FileStream = Nothing
		If mFilename = "" Then Exit Sub
		Try
			picStr = New IO.FileStream(strTempDir & "PicRecs\" & mFilename, IO.FileMode.Create, IO.FileAccess.ReadWrite)
			picStr.Write(mBin, 0, mBin.Length)
			mBin = Nothing
		Catch ex As Exception
		End Try
		If picStr IsNot Nothing Then
			picStr.Close()
			picStr.Dispose()
			picStr = Nothing
		End If
		GCwrap.Collect()
	End Sub

	''' <summary>
	''' Version is reset to now on each call. For a new record, an existing file at Path is copied
	''' into the cache and its version recorded, and for .jpg its bytes go into Bin for the upload.
	''' Records that already have an ID only save their metadata.
	''' </summary>
	Public Function Save(ByRef eMsg As String) As Boolean
		Try
			mVersion = Now
			If mPicRecID = 0 Then
				Dim strPath As String = gUnifiedUserSettingsPath
				' PicRecID is still 0 here, so the name carries user ID, the second of Version
				' and a unique suffix.
				mFilename = GetUniquePicRecFilename()
				If System.IO.File.Exists(mPath) Then
					If Not System.IO.Directory.Exists(strPath & "PicRecs\") Then
						System.IO.Directory.CreateDirectory(strPath & "PicRecs\")
					End If
					'Copy file into temp dir
					System.IO.File.Copy(mPath, strPath & "PicRecs\" & mFilename, True)
					'New Procedure to Output Versioning Details so that file's version does not
					'have to be checked against db every time pic/rec is displayed
					UpdatePicRecVersion(mFilename, mVersion)

					'reconstitute picture in database byte array variable
					If mFilename.ToLower.EndsWith(".jpg") Then
						Dim bmp As New Bitmap(strPath & "PicRecs\" & mFilename)
						Dim ms As New IO.MemoryStream()

						bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
						mBin = ms.ToArray()
						ms.Flush()
						ms.Close()
						bmp.Dispose()
						GCwrap.Collect()
					End If
				End If
			End If

			Dim prmArray() As OleDb.OleDbParameter
			prmArray = LoadDBParams()

			If Globals.DT.ExecuteSP("SavePicRec", prmArray, eMsg) = False Then
				MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
				Return False
			Else
				'Check for New PicRecID
				If mPicRecID <= 0 Then
					' Reads the @NewID output. The upload must come after this because it is keyed
					' by the new ID.
					mPicRecID = xNullFunctions.iNull(prmArray(prmArray.Length - 1).Value, 0, True)
					If UploadFile(eMsg) = False Then
						eMsg = "The picture/recording record was saved but the image/audio data did not upload. Please retry." & If(eMsg <> "", Environment.NewLine & "Details: " & eMsg, "")
						Return False
					End If
				End If
			End If
			' State is reset only after the metadata, and for a new record the upload, both
			' succeed.
			mState = Enums.ObjectStates.NoChange
			Return True
		Catch ex As Exception
			eMsg = eMsg & Environment.NewLine & ex.ToString

			Return False
		End Try

	End Function

	''' <summary>
	''' Passes the PicRec object type, this ID and the user ID to DeleteObject. The cached file and
	''' its PicRecs.ini line are left in place.
	''' </summary>
	Public Function Delete(ByRef eMsg As String) As Boolean
		Dim strSQL As String = ""
		strSQL = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.PicRec, 1, True) & ", " & xNullFunctions.iNull(mPicRecID, 1, True) & ", " & xNullFunctions.iNull(Globals.gUsr.RefID, 1, True)
		If Globals.DT.ExecuteSQL(strSQL, eMsg, Nothing) = False Then Return False
		mState = Enums.ObjectStates.NoChange
		Return True
	End Function

	''' <summary>
	''' Copies PicRecs.ini to tmpPicRecs.ini, leaving out every line whose first field matches
	''' FileName when trimmed, and adds one "FileName|version" line at the end; the copy then
	''' replaces the original. When PicRecs.ini is missing, it is created with that single line, and
	''' the PicRecs folder must already exist.
	''' </summary>
	Public Sub UpdatePicRecVersion(ByVal FileName As String, ByVal Version As DateTime)
		Dim strTempDir As String = gUnifiedUserSettingsPath

		If IO.File.Exists(strTempDir & "PicRecs\PicRecs.ini") Then
			Dim tmpStr As String = ""
			Dim outStr As New IO.StreamWriter(strTempDir & "PicRecs\tmpPicRecs.ini")

			Using inStr As New IO.StreamReader(strTempDir & "PicRecs\PicRecs.ini")
				Do
					tmpStr = inStr.ReadLine
					'Copy anything that is not a duplicate of the file we are going to update
					If (tmpStr IsNot Nothing AndAlso tmpStr.Split(CChar("|"))(0).Trim <> FileName.Trim) Then
						outStr.WriteLine(tmpStr)
					End If
				Loop While tmpStr IsNot Nothing

				'Write the update to filename
				outStr.WriteLine(FileName & "|" & Version.ToString)
				outStr.Close()
				inStr.Close()
			End Using

			IO.File.Delete(strTempDir & "PicRecs\PicRecs.ini")
			IO.File.Move(strTempDir & "PicRecs\tmpPicRecs.ini", strTempDir & "PicRecs\PicRecs.ini")
		Else
			Dim tmpStr As New IO.StreamWriter(strTempDir & "PicRecs\PicRecs.ini")
			tmpStr.WriteLine(FileName & "|" & Version.ToString)
			tmpStr.Close()
		End If
	End Sub

	''' <summary>
	''' The first line for Filename decides the result. It is True only when that line's version
	''' parses to Version cut to whole seconds, as the file keeps it. A missing PicRecs.ini gives
	''' False. A matching line must have a version after the "|".
	''' </summary>
	Public Function PicRecVersionIsCurrent(ByVal Filename As String, ByVal Version As DateTime) As Boolean
		Dim strTempDir As String = gUnifiedUserSettingsPath

		If IO.File.Exists(strTempDir & "PicRecs\PicRecs.ini") Then
			Dim tmpStr As String = ""

			Using inStr As New IO.StreamReader(strTempDir & "PicRecs\PicRecs.ini")
				Do
					tmpStr = inStr.ReadLine
					If (tmpStr IsNot Nothing) Then
						' A Version 12.75 seconds into its minute loses 7,500,000 ticks and
						' compares as 12 seconds. This matches the whole-second text that
						' UpdatePicRecVersion writes with ToString.
						Dim arrSplit() As String = tmpStr.Split(CChar("|"))
						'Read file to see if file and version match those of incoming file
						If arrSplit(0).Trim = Filename.Trim Then
							'Before comparing check listed date with that of incoming file
							If CType(arrSplit(1), DateTime) = Version.AddTicks(-(Version.Ticks Mod TimeSpan.TicksPerSecond)) Then
								inStr.Close()
								Return True
							Else
								inStr.Close()
								Return False
							End If
						End If
					End If
				Loop While tmpStr IsNot Nothing
				inStr.Close()
			End Using
		End If
		Return False
	End Function

	''' <summary>
	''' Builds "PicRec_&lt;user RefID&gt;_&lt;PicRecID&gt;_&lt;Version without slashes, colons or
	''' spaces&gt;_&lt;32 hex digits&gt;", ending in .wav when Path ends in .wav and .jpg otherwise.
	''' An unset Version is replaced by now first.
	''' </summary>
	Private Function GetUniquePicRecFilename() As String

		If mVersion = Nothing Then
			mVersion = Now
		End If

		Return "PicRec_" & Globals.gUsr.RefID & "_" & mPicRecID & "_" & mVersion.ToString.Replace("/", "").Replace(":", "").Replace(" ", "") & "_" & Guid.NewGuid.ToString("N") & IIf(mPath.ToLower.EndsWith(".wav"), ".wav", ".jpg")

	End Function


	''' <summary>
	''' Picture is 0, Recording 1 and UnitOrCommonArea 2. The other names share these values, so
	''' code cannot tell Photo or Violation from Picture.
	''' </summary>
	Public Enum PicRecTypes
		Picture
		Recording
		UnitOrCommonArea
	    ' Names the program (005) uses: the same as a member above, or one no member above stands for.
	    Image = Picture
	    Photo = Picture
	    Violation = Picture
	    ' The kinds the maintenance problem form (005 frmProblem) files under.
	    VoiceRecord = Recording
	    Maintenance = Picture
	    General = Picture
	End Enum

	''' <summary>
	''' Violation is 0 through CommonArea 3. Communication alone has its own value, 4; the other
	''' added names are aliases.
	''' </summary>
	Public Enum ReferenceTypes
		Violation
		MaintenanceProblem
		Unit
		CommonArea
	    ' Names the program (005) uses: the same as a member above, or one no member above stands for.
	    PicRec_Violation = Violation
	    ViolationPicture = Violation
	    Communication = 4
	    ' The names the maintenance problem form (005 frmProblem) uses.
	    Problem = MaintenanceProblem
	    Problems = MaintenanceProblem
	End Enum

End Class
