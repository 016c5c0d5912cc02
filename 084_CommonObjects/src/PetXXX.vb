' Holds one pet record and moves it to and from the database. A record is built either empty,
' starting in the Modified state, or from a DataRow, starting in the NoChange state. Save packs
' the fields into OLE DB parameters with LoadDBParameters and runs the SavePet procedure. It then
' takes a generated ID from the last parameter when the pet had none and uploads the photo under
' that ID, so the ID must be settled before the upload. The photo travels separately from the row:
' LoadPhoto reads it back, and Delete issues a DeleteObject command.
Imports AlmeVo
Imports SharedObjects
Public Class PetXXX

	Private mPetID As Integer
	Private mContactID As Integer
	Private mName As String
	Private mType As String
	Private mBreed As String
	Private mSize As String
	Private mLicenseNumber As String
	Private mNotes As String
	Private mIsDeleted As Boolean = False

	Private mPhoto As Bitmap

	''' <summary>
	''' The parameterless constructor sets this to Modified, the DataRow constructor sets it to
	''' NoChange, and a successful Save resets it to NoChange.
	''' </summary>
	Private mState As Enums.ObjectStates = Enums.ObjectStates.NoChange

	Private mParams() As OleDb.OleDbParameter


	Public Property IsDeleted As Boolean
		Get
			Return mIsDeleted
		End Get
		Set(ByVal value As Boolean)
			mIsDeleted = value
		End Set
	End Property

	Public Property PetID As Integer
		Get
			Return mPetID
		End Get
		Set(ByVal value As Integer)
			mPetID = value
		End Set
	End Property

	Public Property ContactID As Integer
		Get
			Return mContactID
		End Get
		Set(ByVal value As Integer)
			mContactID = value
		End Set
	End Property

	Public Property Name As String
		Get
			Return mName
		End Get
		Set(ByVal value As String)
			mName = value
		End Set
	End Property
	Public Property Type As String
		Get
			Return mType
		End Get
		Set(ByVal value As String)
			mType = value
		End Set
	End Property

	Public Property Breed As String
		Get
			Return mBreed
		End Get
		Set(ByVal value As String)
			mBreed = value
		End Set
	End Property

	Public Property Size As String
		Get
			Return mSize
		End Get
		Set(ByVal value As String)
			mSize = value
		End Set
	End Property
	Public Property LicenseNumber As String
		Get
			Return mLicenseNumber
		End Get
		Set(ByVal value As String)
			mLicenseNumber = value
		End Set
	End Property
	Public Property Notes As String
		Get
			Return mNotes
		End Get
		Set(ByVal value As String)
			mNotes = value
		End Set
	End Property

	Public Property Photo As Bitmap
		Get
			Return mPhoto
		End Get
		Set(ByVal value As Bitmap)
			mPhoto = value
		End Set
	End Property

	Public Property State As Enums.ObjectStates
		Get
			Return mState
		End Get
		Set(ByVal value As Enums.ObjectStates)
			mState = value
		End Set
	End Property


	Public Overrides Function ToString() As String

		Return mName

	End Function

	''' <summary>
	''' PetID stays 0 here, which Save treats as a pet that has not been stored yet.
	''' </summary>
	Public Sub New()
		mState = Enums.ObjectStates.Modified
	End Sub

	''' <summary>
	''' Each named column must exist in the row, or DataRow.Item throws. The photo is not read here
	''' and stays Nothing until LoadPhoto runs.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		mPetID = xNullFunctions.iNull(dr.Item("PetID"))
		mContactID = xNullFunctions.iNull(dr.Item("ContactID"))
		mName = xNullFunctions.sNull(dr.Item("Name"))
		mType = xNullFunctions.sNull(dr.Item("Type"))
		mBreed = xNullFunctions.sNull(dr.Item("Breed"))
		mSize = xNullFunctions.sNull(dr.Item("Size"))
		mLicenseNumber = xNullFunctions.sNull(dr.Item("LicenseNumber"))
		mNotes = xNullFunctions.sNull(dr.Item("Notes"))
		mState = Enums.ObjectStates.NoChange
	End Sub

	Private Function LoadDBParameters() As OleDb.OleDbParameter()

		Dim arParams As New ArrayList

		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPetID, "@PetID", ParameterDirection.Input))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mContactID, "@ContactID", ParameterDirection.Input))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 50))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mType, "@Type", ParameterDirection.Input, 50))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mBreed, "@Breed", ParameterDirection.Input, 50))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSize, "@Size", ParameterDirection.Input, 50))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mLicenseNumber, "@LicenseNumber", ParameterDirection.Input, 50))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mNotes, "@Notes", ParameterDirection.Input))
		' The employee value comes from gUsr.RefID, not from the pet.
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@EmployeeID", ParameterDirection.Input))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
		arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

		Return CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

	End Function
	Public Sub LoadPhoto(ByRef eMsg As String)
		Dim bytePhoto() As Byte = Nothing
		If DT.DownloadObject(bytePhoto, "Pets", "PetID", "Photo", mPetID, eMsg) = True Then
			Dim ms As New IO.MemoryStream()
			ms.Write(bytePhoto, 0, bytePhoto.Length)
			' Save uploads a single byte when there is no photo, so a length of 1 means no photo
			' and leaves mPhoto unchanged. For example, 2,000 bytes become a Bitmap, while a
			' 1-byte array is skipped.
			If bytePhoto.Length > 1 Then
				mPhoto = New Bitmap(ms)
			End If
			ms.Close()
			ms.Dispose()
		End If
	End Sub

	Public Function Save(ByRef eMsg As String) As Boolean
		mParams = LoadDBParameters()

		' On failure the message is both shown to the user and passed back through eMsg.
		If Not DT.ExecuteSP("SavePet", mParams, eMsg) Then
			MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
			Return False
		Else
			' New pets (ID 0 or less) take the generated ID from @NewID, while existing pets keep
			' their ID so the photo upload targets the same row.
			If mPetID <= 0 Then
				mPetID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value)
			End If
			Dim bytePhoto() As Byte = Nothing
			Dim ms As New IO.MemoryStream()
			If mPhoto IsNot Nothing Then

				' The image is copied into a new Bitmap and encoded as JPEG into the stream before
				' the bytes are taken.
				Dim bmPhoto As New Bitmap(mPhoto)
				bmPhoto.Save(ms, Imaging.ImageFormat.Jpeg)
				bytePhoto = ms.ToArray()
			Else
				' This makes a one-element array holding 0, which is the no-photo marker that
				' LoadPhoto skips.
				ReDim bytePhoto(0)
			End If
			DT.UploadObject(bytePhoto, "Pets", "PetID", "Photo", mPetID, eMsg)
			ms.Close()
			ms.Dispose()
			mState = Enums.ObjectStates.NoChange
			Return True
		End If
	End Function

	Public Function Delete(ByRef eMsg As String) As Boolean
		Dim sSQL As String = ""

		' Builds the command text with three integer arguments in order: the object type, the pet
		' ID and the user's RefID.
		sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.Pet, 1) _
		 & ", " & xNullFunctions.iNull(mPetID, 1) _
		 & ", " & xNullFunctions.iNull(gUsr.RefID, 1)

		If DT.ExecuteSQL(sSQL, eMsg) = False Then
			Return False
		Else
			Return True
		End If
	End Function


End Class
